Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.tabTD1Display = New System.Windows.Forms.TabPage()
        Me.chkTR4Mode = New System.Windows.Forms.CheckBox()
        Me.frmDM500TimeFormat = New System.Windows.Forms.GroupBox()
        Me.optDM500TimeFormat_1 = New System.Windows.Forms.RadioButton()
        Me.optDM500TimeFormat_0 = New System.Windows.Forms.RadioButton()
        Me.frmDM500DisplayStyle = New System.Windows.Forms.GroupBox()
        Me.optDM500Size_5 = New System.Windows.Forms.RadioButton()
        Me.optDM500Size_4 = New System.Windows.Forms.RadioButton()
        Me.optDM500Size_3 = New System.Windows.Forms.RadioButton()
        Me.optDM500Size_2 = New System.Windows.Forms.RadioButton()
        Me.optDM500Size_1 = New System.Windows.Forms.RadioButton()
        Me.optDM500Size_0 = New System.Windows.Forms.RadioButton()
        Me.chkDM500SafetyMode = New System.Windows.Forms.CheckBox()
        Me.chkDM500Countdown = New System.Windows.Forms.CheckBox()
        Me.chkDM500Progressbar = New System.Windows.Forms.CheckBox()
        Me.lblDM500Brightness = New System.Windows.Forms.Label()
        Me.cmbDM500Brightness = New System.Windows.Forms.ComboBox()
        Me.chkDM500Enabled = New System.Windows.Forms.CheckBox()
        Me.lblDM500ComPort = New System.Windows.Forms.Label()
        Me.cmbDM500ComPort = New System.Windows.Forms.ComboBox()
        Me.tabTouchscreen = New System.Windows.Forms.TabPage()
        Me.grpTouchscreenPlayButtonNaming = New System.Windows.Forms.GroupBox()
        Me.rbtnTouchscreenNamesOnly = New System.Windows.Forms.RadioButton()
        Me.rbtnTouchscreenNumbersAndNames = New System.Windows.Forms.RadioButton()
        Me.grpTouchscreenDualViewSetup = New System.Windows.Forms.GroupBox()
        Me.cmdTouchScreenPixelSet = New System.Windows.Forms.Button()
        Me.txtTouchScreenPixel = New System.Windows.Forms.TextBox()
        Me.lblTouchscreenPixel = New System.Windows.Forms.Label()
        Me.lblTouchscreenPosition = New System.Windows.Forms.Label()
        Me.cmbTouchScreenPosition = New System.Windows.Forms.ComboBox()
        Me.chkShowTouchScreenOnStartup = New System.Windows.Forms.CheckBox()
        Me.grpTouchscreenTFTResolution = New System.Windows.Forms.GroupBox()
        Me.lblTouchHeight = New System.Windows.Forms.Label()
        Me.lblTouchWidth = New System.Windows.Forms.Label()
        Me.txtTouchscreenHeight = New System.Windows.Forms.TextBox()
        Me.txtTouchscreenWidth = New System.Windows.Forms.TextBox()
        Me.rbtnTouchscreenResolutionUser = New System.Windows.Forms.RadioButton()
        Me.rbtnTouchscreenResolution1024 = New System.Windows.Forms.RadioButton()
        Me.rbtnTouchscreenResolution800 = New System.Windows.Forms.RadioButton()
        Me.tabMidiSetup = New System.Windows.Forms.TabPage()
        Me.grpMIDIAllStop = New System.Windows.Forms.GroupBox()
        Me.chkMIDIAllStopActive = New System.Windows.Forms.CheckBox()
        Me.cmbMIDIAllStopChannel = New System.Windows.Forms.ComboBox()
        Me.lblMIDIAllStopChannel = New System.Windows.Forms.Label()
        Me.cmbMIDIAllStopNote = New System.Windows.Forms.ComboBox()
        Me.lblMIDIAllStopNote = New System.Windows.Forms.Label()
        Me.grpMidiAutoSelOffset = New System.Windows.Forms.GroupBox()
        Me.cmbMidiAutoSelOffset = New System.Windows.Forms.ComboBox()
        Me.lblMidiAutoSelOffset = New System.Windows.Forms.Label()
        Me.grpMTC = New System.Windows.Forms.GroupBox()
        Me.chkMTCDetectGaps = New System.Windows.Forms.CheckBox()
        Me.chkMTCLatencyCompensation = New System.Windows.Forms.CheckBox()
        Me.chkMTCLoopPlayback = New System.Windows.Forms.CheckBox()
        Me.chkMTCStopSounds = New System.Windows.Forms.CheckBox()
        Me.cmbMTCFrameRate = New System.Windows.Forms.ComboBox()
        Me.chkMTCReaderActive = New System.Windows.Forms.CheckBox()
        Me.lblMTCFrameRate = New System.Windows.Forms.Label()
        Me.grpMidiPRGChange = New System.Windows.Forms.GroupBox()
        Me.chkSendPRGChange = New System.Windows.Forms.CheckBox()
        Me.chkReceivePRGChange = New System.Windows.Forms.CheckBox()
        Me.lblMidiPRG = New System.Windows.Forms.Label()
        Me.updMidiPRGChannel = New System.Windows.Forms.NumericUpDown()
        Me.cmbMidiOutDevice = New System.Windows.Forms.ComboBox()
        Me.cmbMidiInDevice = New System.Windows.Forms.ComboBox()
        Me.chkMidiOutEnabled = New System.Windows.Forms.CheckBox()
        Me.chkMidiInEnabled = New System.Windows.Forms.CheckBox()
        Me.lblMidiInDevice = New System.Windows.Forms.Label()
        Me.lblMidiOutDevice = New System.Windows.Forms.Label()
        Me.tabGPIO = New System.Windows.Forms.TabPage()
        Me.btnGPIOReset = New System.Windows.Forms.Button()
        Me.btnGPIOPaste = New System.Windows.Forms.Button()
        Me.btnGPIOCopy = New System.Windows.Forms.Button()
        Me.tabPIODevices = New System.Windows.Forms.TabControl()
        Me.PIODevice1 = New System.Windows.Forms.TabPage()
        Me.cmbPIOPolling = New System.Windows.Forms.ComboBox()
        Me.lblPIOPolling = New System.Windows.Forms.Label()
        Me.SfPIOGrid1 = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.cmbPIOSystem = New System.Windows.Forms.ComboBox()
        Me.lblPIOSystem = New System.Windows.Forms.Label()
        Me.lblPIODeviceSerial1 = New System.Windows.Forms.Label()
        Me.txtPIODeviceSerial1 = New System.Windows.Forms.TextBox()
        Me.chkPIODeviceActive1 = New System.Windows.Forms.CheckBox()
        Me.PIODevice2 = New System.Windows.Forms.TabPage()
        Me.lblPIODeviceSerial2 = New System.Windows.Forms.Label()
        Me.SfPIOGrid2 = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.txtPIODeviceSerial2 = New System.Windows.Forms.TextBox()
        Me.chkPIODeviceActive2 = New System.Windows.Forms.CheckBox()
        Me.PIODevice3 = New System.Windows.Forms.TabPage()
        Me.SfPIOGrid3 = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.lblPIODeviceSerial3 = New System.Windows.Forms.Label()
        Me.txtPIODeviceSerial3 = New System.Windows.Forms.TextBox()
        Me.chkPIODeviceActive3 = New System.Windows.Forms.CheckBox()
        Me.grpPIOConfig = New System.Windows.Forms.GroupBox()
        Me.chkPIOExtendedMode = New System.Windows.Forms.CheckBox()
        Me.rbtnPIOPreset = New System.Windows.Forms.RadioButton()
        Me.rbtnPIOPlaylist = New System.Windows.Forms.RadioButton()
        Me.rbtnPIOGlobal = New System.Windows.Forms.RadioButton()
        Me.tabXKeysRemotes = New System.Windows.Forms.TabPage()
        Me.grpXKeysUSBDevice1 = New System.Windows.Forms.GroupBox()
        Me.chkXKeysBacklightFunctionKeys = New System.Windows.Forms.CheckBox()
        Me.grpXKeysBacklightIntensity = New System.Windows.Forms.GroupBox()
        Me.lblXKeysIntensityColor2 = New System.Windows.Forms.Label()
        Me.sldXKeysIntensity2 = New System.Windows.Forms.TrackBar()
        Me.lblXKeysIntensityColor1 = New System.Windows.Forms.Label()
        Me.sldXKeysIntensity1 = New System.Windows.Forms.TrackBar()
        Me.grpXKeysFlashLEDColor = New System.Windows.Forms.GroupBox()
        Me.rbtnXKeysFlashColor1 = New System.Windows.Forms.RadioButton()
        Me.rbtnXKeysFlashColor2 = New System.Windows.Forms.RadioButton()
        Me.btnSaveBacklightStateToXKEEPROM = New System.Windows.Forms.Button()
        Me.chkXKeysFlashButtonsWhenInPlay = New System.Windows.Forms.CheckBox()
        Me.grpXKeysBacklightLEDColor = New System.Windows.Forms.GroupBox()
        Me.rbtnXKeysBacklightColor1 = New System.Windows.Forms.RadioButton()
        Me.rbtnXKeysBacklightColor2 = New System.Windows.Forms.RadioButton()
        Me.lblXKeysLayout = New System.Windows.Forms.Label()
        Me.cmbXKeysLayout = New System.Windows.Forms.ComboBox()
        Me.chkXKeysBacklight = New System.Windows.Forms.CheckBox()
        Me.chkXKeysPlayButtonSelectsChannel = New System.Windows.Forms.CheckBox()
        Me.txtXKeysDeviceInfo1 = New System.Windows.Forms.TextBox()
        Me.chkEnableXKeysDevice1 = New System.Windows.Forms.CheckBox()
        Me.lblXKeysDeviceInfo1 = New System.Windows.Forms.Label()
        Me.tabLicense = New System.Windows.Forms.TabPage()
        Me.btnLoadLicenseKey = New System.Windows.Forms.Button()
        Me.txtLicenseStatus = New System.Windows.Forms.TextBox()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.txtLicenseSystemID = New System.Windows.Forms.TextBox()
        Me.txtLicenseCity = New System.Windows.Forms.TextBox()
        Me.txtLicensePostalCode = New System.Windows.Forms.TextBox()
        Me.txtLicenseAdress = New System.Windows.Forms.TextBox()
        Me.txtLicenseCompany = New System.Windows.Forms.TextBox()
        Me.txtLicenseUserName = New System.Windows.Forms.TextBox()
        Me.lblLicenseStatus = New System.Windows.Forms.Label()
        Me.lblLicenseKey = New System.Windows.Forms.Label()
        Me.lblLicenseCity = New System.Windows.Forms.Label()
        Me.lblLicenseSystemID = New System.Windows.Forms.Label()
        Me.lblLicensePostalcode = New System.Windows.Forms.Label()
        Me.lblLicenseAdress = New System.Windows.Forms.Label()
        Me.lblLicenseCompany = New System.Windows.Forms.Label()
        Me.lblLicenseUserName = New System.Windows.Forms.Label()
        Me.tabFolders = New System.Windows.Forms.TabPage()
        Me.btnSelectExternalExternalApp = New System.Windows.Forms.Button()
        Me.txtFoldersExternalExcelAppPath = New System.Windows.Forms.TextBox()
        Me.lblFoldersExternalExcelApp = New System.Windows.Forms.Label()
        Me.btnSelectChannelLayoutDirectory = New System.Windows.Forms.Button()
        Me.btnSelectExternalWaveEditor = New System.Windows.Forms.Button()
        Me.txtFoldersChannelLayoutDirectory = New System.Windows.Forms.TextBox()
        Me.txtFoldersExternalWaveEditorPath = New System.Windows.Forms.TextBox()
        Me.txtFoldersSoundDirectory = New System.Windows.Forms.TextBox()
        Me.txtFoldersPlaylistDirectory = New System.Windows.Forms.TextBox()
        Me.txtFoldersVSTEffectsDirectory = New System.Windows.Forms.TextBox()
        Me.lblFoldersChannelLayout = New System.Windows.Forms.Label()
        Me.txtFoldersLogFileDirectory = New System.Windows.Forms.TextBox()
        Me.lblFoldersExternalWaveEditor = New System.Windows.Forms.Label()
        Me.lblFoldersSounds = New System.Windows.Forms.Label()
        Me.btnSelectLogFileDirectory = New System.Windows.Forms.Button()
        Me.btnSelectVSTDirectory = New System.Windows.Forms.Button()
        Me.btnSelectPlaylistDirectory = New System.Windows.Forms.Button()
        Me.btnSelectSoundDirectory = New System.Windows.Forms.Button()
        Me.lblFoldersVSTEffects = New System.Windows.Forms.Label()
        Me.lblFoldersLogFiles = New System.Windows.Forms.Label()
        Me.lblFoldersPlaylists = New System.Windows.Forms.Label()
        Me.tabGlobal = New System.Windows.Forms.TabPage()
        Me.grpFileButton = New System.Windows.Forms.GroupBox()
        Me.rbtnAddsMultipleSoundsToSoundlist = New System.Windows.Forms.RadioButton()
        Me.rbtnLoadsOneSoundOnly = New System.Windows.Forms.RadioButton()
        Me.grpAddSounds = New System.Windows.Forms.GroupBox()
        Me.rbtnAddSoundsToAllChannelsInAllPresets = New System.Windows.Forms.RadioButton()
        Me.rbtnAddSoundsToAllChannels = New System.Windows.Forms.RadioButton()
        Me.rbtnAddSoundsToChannelOnly = New System.Windows.Forms.RadioButton()
        Me.chkOpenExcelAppAfterTracksheetExport = New System.Windows.Forms.CheckBox()
        Me.chkWarnIfPlaylistChanges = New System.Windows.Forms.CheckBox()
        Me.chkShowTooltips = New System.Windows.Forms.CheckBox()
        Me.chkWarnIfPresetChanges = New System.Windows.Forms.CheckBox()
        Me.chkLoadLastPlaylist = New System.Windows.Forms.CheckBox()
        Me.chkKeepPresetChanges = New System.Windows.Forms.CheckBox()
        Me.grpInterfaceLanguage = New System.Windows.Forms.GroupBox()
        Me.rbtnDeutsch = New System.Windows.Forms.RadioButton()
        Me.rbtnEnglish = New System.Windows.Forms.RadioButton()
        Me.tabLogging = New System.Windows.Forms.TabPage()
        Me.chkOpenExcelAppAfterLogExport = New System.Windows.Forms.CheckBox()
        Me.chkBackupLogFileIfNotEmpty = New System.Windows.Forms.CheckBox()
        Me.chkShowWarningIfLogNotEmpty = New System.Windows.Forms.CheckBox()
        Me.chkChannelResumeCreatesLog = New System.Windows.Forms.CheckBox()
        Me.chkChannelRestartCreatesLog = New System.Windows.Forms.CheckBox()
        Me.tabOutputDevice = New System.Windows.Forms.TabPage()
        Me.grpPreviewChannel = New System.Windows.Forms.GroupBox()
        Me.cmbPreviewOutputSurroundChannel = New System.Windows.Forms.ComboBox()
        Me.lblPreviewVolume = New System.Windows.Forms.Label()
        Me.sldPreviewLevel = New System.Windows.Forms.TrackBar()
        Me.cmbPreviewOutputDevice = New System.Windows.Forms.ComboBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.lblPreviewOutputDevice = New System.Windows.Forms.Label()
        Me.lblPreviewOutputChannel = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDeviceNamesReset = New System.Windows.Forms.Button()
        Me.SfOutputDeviceNamesGrid = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.btnDeviceNamesSave = New System.Windows.Forms.Button()
        Me.tabAudioEngine = New System.Windows.Forms.TabPage()
        Me.chkAutoCueDetection = New System.Windows.Forms.CheckBox()
        Me.chkSwapRearAndCenterSpeakers = New System.Windows.Forms.CheckBox()
        Me.btnSetDefaultVolume = New System.Windows.Forms.Button()
        Me.updDefaultVolume = New System.Windows.Forms.NumericUpDown()
        Me.lblDefaultVolume = New System.Windows.Forms.Label()
        Me.updCuePointdB = New System.Windows.Forms.NumericUpDown()
        Me.lblCuePointDetection = New System.Windows.Forms.Label()
        Me.grpChannelPlayback = New System.Windows.Forms.GroupBox()
        Me.cmbFadeInTime = New System.Windows.Forms.ComboBox()
        Me.lblFadeInTime = New System.Windows.Forms.Label()
        Me.grpBufferSize = New System.Windows.Forms.GroupBox()
        Me.btnASIOPanel = New System.Windows.Forms.Button()
        Me.cmbDSWASAPIBufferSize = New System.Windows.Forms.ComboBox()
        Me.txtASIOPanel = New System.Windows.Forms.Label()
        Me.txtDSBufferSize = New System.Windows.Forms.Label()
        Me.grpSampleRate = New System.Windows.Forms.GroupBox()
        Me.rbtnSampleRate96 = New System.Windows.Forms.RadioButton()
        Me.rbtnSampleRate88 = New System.Windows.Forms.RadioButton()
        Me.rbtnSampleRate48 = New System.Windows.Forms.RadioButton()
        Me.rbtnSampleRate44 = New System.Windows.Forms.RadioButton()
        Me.grpAudioDriver = New System.Windows.Forms.GroupBox()
        Me.rbtnWASAPIDriver = New System.Windows.Forms.RadioButton()
        Me.rbtnDirectSoundDriver = New System.Windows.Forms.RadioButton()
        Me.rbtnASIODriver = New System.Windows.Forms.RadioButton()
        Me.tabPreferences = New System.Windows.Forms.TabControl()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.grpOptionsAudio = New System.Windows.Forms.GroupBox()
        Me.lblEndSignalRange = New System.Windows.Forms.Label()
        Me.updEndSignalRange = New System.Windows.Forms.NumericUpDown()
        Me.chkJumpOnSoundEndOnly = New System.Windows.Forms.CheckBox()
        Me.chkIndividualStopForPlayGroups = New System.Windows.Forms.CheckBox()
        Me.chkRangePlaybackOnTheFly = New System.Windows.Forms.CheckBox()
        Me.chkPreventClicks = New System.Windows.Forms.CheckBox()
        Me.chkLoadSoundsDelayed = New System.Windows.Forms.CheckBox()
        Me.cmbSoundLoadDelay = New System.Windows.Forms.ComboBox()
        Me.lblmsec = New System.Windows.Forms.Label()
        Me.grpOptionsGrid = New System.Windows.Forms.GroupBox()
        Me.chkShowStatusOnRowheader = New System.Windows.Forms.CheckBox()
        Me.chkAddPlusCharacterToChannelnumber = New System.Windows.Forms.CheckBox()
        Me.chkPixelScrolling = New System.Windows.Forms.CheckBox()
        Me.chkLoadLastGridLayout = New System.Windows.Forms.CheckBox()
        Me.chkNoGridUpdates = New System.Windows.Forms.CheckBox()
        Me.chkActivateSoundlist = New System.Windows.Forms.CheckBox()
        Me.chkSelectChannel = New System.Windows.Forms.CheckBox()
        Me.chkCloseDropdowns = New System.Windows.Forms.CheckBox()
        Me.chkIncludeGPIOsInChannelOperations = New System.Windows.Forms.CheckBox()
        Me.chkResetChannelWhenAllSoundsRemoved = New System.Windows.Forms.CheckBox()
        Me.tabTRRemotes = New System.Windows.Forms.TabPage()
        Me.lblTRComInterval = New System.Windows.Forms.Label()
        Me.cmbTRCOMInterval = New System.Windows.Forms.ComboBox()
        Me.grpTR3Remote = New System.Windows.Forms.GroupBox()
        Me.chkTR3UseInfoFieldText = New System.Windows.Forms.CheckBox()
        Me.chkTR3FlashChannelLeds = New System.Windows.Forms.CheckBox()
        Me.chkTR3ShowCountdown = New System.Windows.Forms.CheckBox()
        Me.btnTR3TFTCalibration = New System.Windows.Forms.Button()
        Me.btnTR3FirmwareUpdate = New System.Windows.Forms.Button()
        Me.chkTR3TouchscreenBuzzer = New System.Windows.Forms.CheckBox()
        Me.chkTR3TouchscreenBeep = New System.Windows.Forms.CheckBox()
        Me.lblTR3DisplayBrightness = New System.Windows.Forms.Label()
        Me.updTR3DisplayBrightness = New System.Windows.Forms.NumericUpDown()
        Me.chkTR3PlayButtonSelectsChannel = New System.Windows.Forms.CheckBox()
        Me.lblTR3BacklightIntensity = New System.Windows.Forms.Label()
        Me.updTR3BacklightIntensity = New System.Windows.Forms.NumericUpDown()
        Me.rbtnGTT70A8Channels = New System.Windows.Forms.RadioButton()
        Me.rbtnGTT70A32Channels = New System.Windows.Forms.RadioButton()
        Me.grpTR2Remote = New System.Windows.Forms.GroupBox()
        Me.rbtnEA408ChannelDisplayWithPresetList = New System.Windows.Forms.RadioButton()
        Me.rbtnEA408ChannelDisplay = New System.Windows.Forms.RadioButton()
        Me.chkEA408QuickSoundSelect = New System.Windows.Forms.CheckBox()
        Me.grpTR1Remote = New System.Windows.Forms.GroupBox()
        Me.lblEA9710DisplayContrast = New System.Windows.Forms.Label()
        Me.updEA9710DisplayContrast = New System.Windows.Forms.NumericUpDown()
        Me.chkEA9710HotkeyMode = New System.Windows.Forms.CheckBox()
        Me.rbtnEA9710DisplayLayout4 = New System.Windows.Forms.RadioButton()
        Me.rbtnEA9710DisplayLayout3 = New System.Windows.Forms.RadioButton()
        Me.rbtnEA9710DisplayLayout2 = New System.Windows.Forms.RadioButton()
        Me.rbtnEA9710DisplayLayout1 = New System.Windows.Forms.RadioButton()
        Me.lblTRController = New System.Windows.Forms.Label()
        Me.cmbTRController = New System.Windows.Forms.ComboBox()
        Me.chkTREnabled = New System.Windows.Forms.CheckBox()
        Me.lblTRComPort = New System.Windows.Forms.Label()
        Me.cmbTRComPort = New System.Windows.Forms.ComboBox()
        Me.tabJLCRemotes = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkJLCSongtitleOnly = New System.Windows.Forms.CheckBox()
        Me.chkJLCArtistnameOnly = New System.Windows.Forms.CheckBox()
        Me.chkJLCUseInfoText = New System.Windows.Forms.CheckBox()
        Me.chkJLCAbbreviateNames = New System.Windows.Forms.CheckBox()
        Me.chkJLCBlinkWhilePlay = New System.Windows.Forms.CheckBox()
        Me.chkJLCInvertLCD = New System.Windows.Forms.CheckBox()
        Me.chkJLCShowCountdown = New System.Windows.Forms.CheckBox()
        Me.chkJLCDisplayChannelnumbers = New System.Windows.Forms.CheckBox()
        Me.lblJLCController = New System.Windows.Forms.Label()
        Me.cmbJLCController = New System.Windows.Forms.ComboBox()
        Me.chkJLCEnabled = New System.Windows.Forms.CheckBox()
        Me.lblJLCComPort = New System.Windows.Forms.Label()
        Me.cmbJLCComPort = New System.Windows.Forms.ComboBox()
        Me.PreferencesToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.ADX3 = New AxLIBADX.AxLIBADX()
        Me.ADX1 = New AxLIBADX.AxLIBADX()
        Me.ADX2 = New AxLIBADX.AxLIBADX()
        Me.tabTD1Display.SuspendLayout()
        Me.frmDM500TimeFormat.SuspendLayout()
        Me.frmDM500DisplayStyle.SuspendLayout()
        Me.tabTouchscreen.SuspendLayout()
        Me.grpTouchscreenPlayButtonNaming.SuspendLayout()
        Me.grpTouchscreenDualViewSetup.SuspendLayout()
        Me.grpTouchscreenTFTResolution.SuspendLayout()
        Me.tabMidiSetup.SuspendLayout()
        Me.grpMIDIAllStop.SuspendLayout()
        Me.grpMidiAutoSelOffset.SuspendLayout()
        Me.grpMTC.SuspendLayout()
        Me.grpMidiPRGChange.SuspendLayout()
        CType(Me.updMidiPRGChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGPIO.SuspendLayout()
        Me.tabPIODevices.SuspendLayout()
        Me.PIODevice1.SuspendLayout()
        CType(Me.SfPIOGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PIODevice2.SuspendLayout()
        CType(Me.SfPIOGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PIODevice3.SuspendLayout()
        CType(Me.SfPIOGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPIOConfig.SuspendLayout()
        Me.tabXKeysRemotes.SuspendLayout()
        Me.grpXKeysUSBDevice1.SuspendLayout()
        Me.grpXKeysBacklightIntensity.SuspendLayout()
        CType(Me.sldXKeysIntensity2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sldXKeysIntensity1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpXKeysFlashLEDColor.SuspendLayout()
        Me.grpXKeysBacklightLEDColor.SuspendLayout()
        Me.tabLicense.SuspendLayout()
        Me.tabFolders.SuspendLayout()
        Me.tabGlobal.SuspendLayout()
        Me.grpFileButton.SuspendLayout()
        Me.grpAddSounds.SuspendLayout()
        Me.grpInterfaceLanguage.SuspendLayout()
        Me.tabLogging.SuspendLayout()
        Me.tabOutputDevice.SuspendLayout()
        Me.grpPreviewChannel.SuspendLayout()
        CType(Me.sldPreviewLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SfOutputDeviceNamesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAudioEngine.SuspendLayout()
        CType(Me.updDefaultVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updCuePointdB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChannelPlayback.SuspendLayout()
        Me.grpBufferSize.SuspendLayout()
        Me.grpSampleRate.SuspendLayout()
        Me.grpAudioDriver.SuspendLayout()
        Me.tabPreferences.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.grpOptionsAudio.SuspendLayout()
        CType(Me.updEndSignalRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionsGrid.SuspendLayout()
        Me.tabTRRemotes.SuspendLayout()
        Me.grpTR3Remote.SuspendLayout()
        CType(Me.updTR3DisplayBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updTR3BacklightIntensity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTR2Remote.SuspendLayout()
        Me.grpTR1Remote.SuspendLayout()
        CType(Me.updEA9710DisplayContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJLCRemotes.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ADX3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADX2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
        Me.btnClose.UseVisualStyleBackColor = True
        Me.FontDialog1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontDialog1.FontMustExist = True
        Me.FontDialog1.ShowColor = True
        Me.tabTD1Display.BackColor = System.Drawing.SystemColors.Control
        Me.tabTD1Display.Controls.Add(Me.chkTR4Mode)
        Me.tabTD1Display.Controls.Add(Me.frmDM500TimeFormat)
        Me.tabTD1Display.Controls.Add(Me.frmDM500DisplayStyle)
        Me.tabTD1Display.Controls.Add(Me.chkDM500SafetyMode)
        Me.tabTD1Display.Controls.Add(Me.chkDM500Countdown)
        Me.tabTD1Display.Controls.Add(Me.chkDM500Progressbar)
        Me.tabTD1Display.Controls.Add(Me.lblDM500Brightness)
        Me.tabTD1Display.Controls.Add(Me.cmbDM500Brightness)
        Me.tabTD1Display.Controls.Add(Me.chkDM500Enabled)
        Me.tabTD1Display.Controls.Add(Me.lblDM500ComPort)
        Me.tabTD1Display.Controls.Add(Me.cmbDM500ComPort)
        resources.ApplyResources(Me.tabTD1Display, "tabTD1Display")
        Me.tabTD1Display.Name = "tabTD1Display"
        resources.ApplyResources(Me.chkTR4Mode, "chkTR4Mode")
        Me.chkTR4Mode.Name = "chkTR4Mode"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR4Mode, resources.GetString("chkTR4Mode.ToolTip"))
        Me.chkTR4Mode.UseVisualStyleBackColor = False
        Me.frmDM500TimeFormat.Controls.Add(Me.optDM500TimeFormat_1)
        Me.frmDM500TimeFormat.Controls.Add(Me.optDM500TimeFormat_0)
        resources.ApplyResources(Me.frmDM500TimeFormat, "frmDM500TimeFormat")
        Me.frmDM500TimeFormat.Name = "frmDM500TimeFormat"
        Me.frmDM500TimeFormat.TabStop = False
        resources.ApplyResources(Me.optDM500TimeFormat_1, "optDM500TimeFormat_1")
        Me.optDM500TimeFormat_1.Name = "optDM500TimeFormat_1"
        Me.optDM500TimeFormat_1.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500TimeFormat_1, resources.GetString("optDM500TimeFormat_1.ToolTip"))
        Me.optDM500TimeFormat_1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500TimeFormat_0, "optDM500TimeFormat_0")
        Me.optDM500TimeFormat_0.Checked = True
        Me.optDM500TimeFormat_0.Name = "optDM500TimeFormat_0"
        Me.optDM500TimeFormat_0.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500TimeFormat_0, resources.GetString("optDM500TimeFormat_0.ToolTip"))
        Me.optDM500TimeFormat_0.UseVisualStyleBackColor = True
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_5)
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_4)
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_3)
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_2)
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_1)
        Me.frmDM500DisplayStyle.Controls.Add(Me.optDM500Size_0)
        resources.ApplyResources(Me.frmDM500DisplayStyle, "frmDM500DisplayStyle")
        Me.frmDM500DisplayStyle.Name = "frmDM500DisplayStyle"
        Me.frmDM500DisplayStyle.TabStop = False
        resources.ApplyResources(Me.optDM500Size_5, "optDM500Size_5")
        Me.optDM500Size_5.Name = "optDM500Size_5"
        Me.optDM500Size_5.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_5, resources.GetString("optDM500Size_5.ToolTip"))
        Me.optDM500Size_5.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500Size_4, "optDM500Size_4")
        Me.optDM500Size_4.Name = "optDM500Size_4"
        Me.optDM500Size_4.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_4, resources.GetString("optDM500Size_4.ToolTip"))
        Me.optDM500Size_4.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500Size_3, "optDM500Size_3")
        Me.optDM500Size_3.Name = "optDM500Size_3"
        Me.optDM500Size_3.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_3, resources.GetString("optDM500Size_3.ToolTip"))
        Me.optDM500Size_3.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500Size_2, "optDM500Size_2")
        Me.optDM500Size_2.Name = "optDM500Size_2"
        Me.optDM500Size_2.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_2, resources.GetString("optDM500Size_2.ToolTip"))
        Me.optDM500Size_2.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500Size_1, "optDM500Size_1")
        Me.optDM500Size_1.Name = "optDM500Size_1"
        Me.optDM500Size_1.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_1, resources.GetString("optDM500Size_1.ToolTip"))
        Me.optDM500Size_1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.optDM500Size_0, "optDM500Size_0")
        Me.optDM500Size_0.Checked = True
        Me.optDM500Size_0.Name = "optDM500Size_0"
        Me.optDM500Size_0.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.optDM500Size_0, resources.GetString("optDM500Size_0.ToolTip"))
        Me.optDM500Size_0.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkDM500SafetyMode, "chkDM500SafetyMode")
        Me.chkDM500SafetyMode.Name = "chkDM500SafetyMode"
        Me.PreferencesToolTip.SetToolTip(Me.chkDM500SafetyMode, resources.GetString("chkDM500SafetyMode.ToolTip"))
        Me.chkDM500SafetyMode.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkDM500Countdown, "chkDM500Countdown")
        Me.chkDM500Countdown.Name = "chkDM500Countdown"
        Me.PreferencesToolTip.SetToolTip(Me.chkDM500Countdown, resources.GetString("chkDM500Countdown.ToolTip"))
        Me.chkDM500Countdown.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkDM500Progressbar, "chkDM500Progressbar")
        Me.chkDM500Progressbar.Name = "chkDM500Progressbar"
        Me.PreferencesToolTip.SetToolTip(Me.chkDM500Progressbar, resources.GetString("chkDM500Progressbar.ToolTip"))
        Me.chkDM500Progressbar.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblDM500Brightness, "lblDM500Brightness")
        Me.lblDM500Brightness.Name = "lblDM500Brightness"
        Me.PreferencesToolTip.SetToolTip(Me.lblDM500Brightness, resources.GetString("lblDM500Brightness.ToolTip"))
        Me.cmbDM500Brightness.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbDM500Brightness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDM500Brightness.ForeColor = System.Drawing.Color.Black
        Me.cmbDM500Brightness.FormattingEnabled = True
        Me.cmbDM500Brightness.Items.AddRange(New Object() {resources.GetString("cmbDM500Brightness.Items"), resources.GetString("cmbDM500Brightness.Items1"), resources.GetString("cmbDM500Brightness.Items2"), resources.GetString("cmbDM500Brightness.Items3")})
        resources.ApplyResources(Me.cmbDM500Brightness, "cmbDM500Brightness")
        Me.cmbDM500Brightness.Name = "cmbDM500Brightness"
        Me.PreferencesToolTip.SetToolTip(Me.cmbDM500Brightness, resources.GetString("cmbDM500Brightness.ToolTip"))
        resources.ApplyResources(Me.chkDM500Enabled, "chkDM500Enabled")
        Me.chkDM500Enabled.Name = "chkDM500Enabled"
        Me.PreferencesToolTip.SetToolTip(Me.chkDM500Enabled, resources.GetString("chkDM500Enabled.ToolTip"))
        Me.chkDM500Enabled.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblDM500ComPort, "lblDM500ComPort")
        Me.lblDM500ComPort.Name = "lblDM500ComPort"
        Me.PreferencesToolTip.SetToolTip(Me.lblDM500ComPort, resources.GetString("lblDM500ComPort.ToolTip"))
        Me.cmbDM500ComPort.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbDM500ComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDM500ComPort.ForeColor = System.Drawing.Color.Black
        Me.cmbDM500ComPort.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDM500ComPort, "cmbDM500ComPort")
        Me.cmbDM500ComPort.Name = "cmbDM500ComPort"
        Me.PreferencesToolTip.SetToolTip(Me.cmbDM500ComPort, resources.GetString("cmbDM500ComPort.ToolTip"))
        Me.tabTouchscreen.BackColor = System.Drawing.SystemColors.Control
        Me.tabTouchscreen.Controls.Add(Me.grpTouchscreenPlayButtonNaming)
        Me.tabTouchscreen.Controls.Add(Me.grpTouchscreenDualViewSetup)
        Me.tabTouchscreen.Controls.Add(Me.chkShowTouchScreenOnStartup)
        Me.tabTouchscreen.Controls.Add(Me.grpTouchscreenTFTResolution)
        resources.ApplyResources(Me.tabTouchscreen, "tabTouchscreen")
        Me.tabTouchscreen.Name = "tabTouchscreen"
        Me.grpTouchscreenPlayButtonNaming.Controls.Add(Me.rbtnTouchscreenNamesOnly)
        Me.grpTouchscreenPlayButtonNaming.Controls.Add(Me.rbtnTouchscreenNumbersAndNames)
        resources.ApplyResources(Me.grpTouchscreenPlayButtonNaming, "grpTouchscreenPlayButtonNaming")
        Me.grpTouchscreenPlayButtonNaming.Name = "grpTouchscreenPlayButtonNaming"
        Me.grpTouchscreenPlayButtonNaming.TabStop = False
        resources.ApplyResources(Me.rbtnTouchscreenNamesOnly, "rbtnTouchscreenNamesOnly")
        Me.rbtnTouchscreenNamesOnly.Name = "rbtnTouchscreenNamesOnly"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnTouchscreenNamesOnly, resources.GetString("rbtnTouchscreenNamesOnly.ToolTip"))
        Me.rbtnTouchscreenNamesOnly.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnTouchscreenNumbersAndNames, "rbtnTouchscreenNumbersAndNames")
        Me.rbtnTouchscreenNumbersAndNames.Checked = True
        Me.rbtnTouchscreenNumbersAndNames.Name = "rbtnTouchscreenNumbersAndNames"
        Me.rbtnTouchscreenNumbersAndNames.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnTouchscreenNumbersAndNames, resources.GetString("rbtnTouchscreenNumbersAndNames.ToolTip"))
        Me.rbtnTouchscreenNumbersAndNames.UseVisualStyleBackColor = True
        Me.grpTouchscreenDualViewSetup.Controls.Add(Me.cmdTouchScreenPixelSet)
        Me.grpTouchscreenDualViewSetup.Controls.Add(Me.txtTouchScreenPixel)
        Me.grpTouchscreenDualViewSetup.Controls.Add(Me.lblTouchscreenPixel)
        Me.grpTouchscreenDualViewSetup.Controls.Add(Me.lblTouchscreenPosition)
        Me.grpTouchscreenDualViewSetup.Controls.Add(Me.cmbTouchScreenPosition)
        resources.ApplyResources(Me.grpTouchscreenDualViewSetup, "grpTouchscreenDualViewSetup")
        Me.grpTouchscreenDualViewSetup.Name = "grpTouchscreenDualViewSetup"
        Me.grpTouchscreenDualViewSetup.TabStop = False
        resources.ApplyResources(Me.cmdTouchScreenPixelSet, "cmdTouchScreenPixelSet")
        Me.cmdTouchScreenPixelSet.Name = "cmdTouchScreenPixelSet"
        Me.PreferencesToolTip.SetToolTip(Me.cmdTouchScreenPixelSet, resources.GetString("cmdTouchScreenPixelSet.ToolTip"))
        Me.cmdTouchScreenPixelSet.UseVisualStyleBackColor = True
        Me.txtTouchScreenPixel.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.txtTouchScreenPixel, "txtTouchScreenPixel")
        Me.txtTouchScreenPixel.Name = "txtTouchScreenPixel"
        Me.PreferencesToolTip.SetToolTip(Me.txtTouchScreenPixel, resources.GetString("txtTouchScreenPixel.ToolTip"))
        resources.ApplyResources(Me.lblTouchscreenPixel, "lblTouchscreenPixel")
        Me.lblTouchscreenPixel.Name = "lblTouchscreenPixel"
        Me.PreferencesToolTip.SetToolTip(Me.lblTouchscreenPixel, resources.GetString("lblTouchscreenPixel.ToolTip"))
        resources.ApplyResources(Me.lblTouchscreenPosition, "lblTouchscreenPosition")
        Me.lblTouchscreenPosition.Name = "lblTouchscreenPosition"
        Me.PreferencesToolTip.SetToolTip(Me.lblTouchscreenPosition, resources.GetString("lblTouchscreenPosition.ToolTip"))
        Me.cmbTouchScreenPosition.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbTouchScreenPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTouchScreenPosition.ForeColor = System.Drawing.Color.Black
        Me.cmbTouchScreenPosition.FormattingEnabled = True
        Me.cmbTouchScreenPosition.Items.AddRange(New Object() {resources.GetString("cmbTouchScreenPosition.Items"), resources.GetString("cmbTouchScreenPosition.Items1"), resources.GetString("cmbTouchScreenPosition.Items2")})
        resources.ApplyResources(Me.cmbTouchScreenPosition, "cmbTouchScreenPosition")
        Me.cmbTouchScreenPosition.Name = "cmbTouchScreenPosition"
        Me.PreferencesToolTip.SetToolTip(Me.cmbTouchScreenPosition, resources.GetString("cmbTouchScreenPosition.ToolTip"))
        resources.ApplyResources(Me.chkShowTouchScreenOnStartup, "chkShowTouchScreenOnStartup")
        Me.chkShowTouchScreenOnStartup.Name = "chkShowTouchScreenOnStartup"
        Me.PreferencesToolTip.SetToolTip(Me.chkShowTouchScreenOnStartup, resources.GetString("chkShowTouchScreenOnStartup.ToolTip"))
        Me.chkShowTouchScreenOnStartup.UseVisualStyleBackColor = True
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.lblTouchHeight)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.lblTouchWidth)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.txtTouchscreenHeight)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.txtTouchscreenWidth)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.rbtnTouchscreenResolutionUser)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.rbtnTouchscreenResolution1024)
        Me.grpTouchscreenTFTResolution.Controls.Add(Me.rbtnTouchscreenResolution800)
        resources.ApplyResources(Me.grpTouchscreenTFTResolution, "grpTouchscreenTFTResolution")
        Me.grpTouchscreenTFTResolution.Name = "grpTouchscreenTFTResolution"
        Me.grpTouchscreenTFTResolution.TabStop = False
        resources.ApplyResources(Me.lblTouchHeight, "lblTouchHeight")
        Me.lblTouchHeight.Name = "lblTouchHeight"
        Me.PreferencesToolTip.SetToolTip(Me.lblTouchHeight, resources.GetString("lblTouchHeight.ToolTip"))
        resources.ApplyResources(Me.lblTouchWidth, "lblTouchWidth")
        Me.lblTouchWidth.Name = "lblTouchWidth"
        Me.PreferencesToolTip.SetToolTip(Me.lblTouchWidth, resources.GetString("lblTouchWidth.ToolTip"))
        resources.ApplyResources(Me.txtTouchscreenHeight, "txtTouchscreenHeight")
        Me.txtTouchscreenHeight.Name = "txtTouchscreenHeight"
        Me.PreferencesToolTip.SetToolTip(Me.txtTouchscreenHeight, resources.GetString("txtTouchscreenHeight.ToolTip"))
        resources.ApplyResources(Me.txtTouchscreenWidth, "txtTouchscreenWidth")
        Me.txtTouchscreenWidth.Name = "txtTouchscreenWidth"
        Me.PreferencesToolTip.SetToolTip(Me.txtTouchscreenWidth, resources.GetString("txtTouchscreenWidth.ToolTip"))
        resources.ApplyResources(Me.rbtnTouchscreenResolutionUser, "rbtnTouchscreenResolutionUser")
        Me.rbtnTouchscreenResolutionUser.Name = "rbtnTouchscreenResolutionUser"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnTouchscreenResolutionUser, resources.GetString("rbtnTouchscreenResolutionUser.ToolTip"))
        Me.rbtnTouchscreenResolutionUser.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnTouchscreenResolution1024, "rbtnTouchscreenResolution1024")
        Me.rbtnTouchscreenResolution1024.Name = "rbtnTouchscreenResolution1024"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnTouchscreenResolution1024, resources.GetString("rbtnTouchscreenResolution1024.ToolTip"))
        Me.rbtnTouchscreenResolution1024.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnTouchscreenResolution800, "rbtnTouchscreenResolution800")
        Me.rbtnTouchscreenResolution800.Checked = True
        Me.rbtnTouchscreenResolution800.Name = "rbtnTouchscreenResolution800"
        Me.rbtnTouchscreenResolution800.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnTouchscreenResolution800, resources.GetString("rbtnTouchscreenResolution800.ToolTip"))
        Me.rbtnTouchscreenResolution800.UseVisualStyleBackColor = True
        Me.tabMidiSetup.BackColor = System.Drawing.SystemColors.Control
        Me.tabMidiSetup.Controls.Add(Me.grpMIDIAllStop)
        Me.tabMidiSetup.Controls.Add(Me.grpMidiAutoSelOffset)
        Me.tabMidiSetup.Controls.Add(Me.grpMTC)
        Me.tabMidiSetup.Controls.Add(Me.grpMidiPRGChange)
        Me.tabMidiSetup.Controls.Add(Me.cmbMidiOutDevice)
        Me.tabMidiSetup.Controls.Add(Me.cmbMidiInDevice)
        Me.tabMidiSetup.Controls.Add(Me.chkMidiOutEnabled)
        Me.tabMidiSetup.Controls.Add(Me.chkMidiInEnabled)
        Me.tabMidiSetup.Controls.Add(Me.lblMidiInDevice)
        Me.tabMidiSetup.Controls.Add(Me.lblMidiOutDevice)
        resources.ApplyResources(Me.tabMidiSetup, "tabMidiSetup")
        Me.tabMidiSetup.Name = "tabMidiSetup"
        Me.grpMIDIAllStop.Controls.Add(Me.chkMIDIAllStopActive)
        Me.grpMIDIAllStop.Controls.Add(Me.cmbMIDIAllStopChannel)
        Me.grpMIDIAllStop.Controls.Add(Me.lblMIDIAllStopChannel)
        Me.grpMIDIAllStop.Controls.Add(Me.cmbMIDIAllStopNote)
        Me.grpMIDIAllStop.Controls.Add(Me.lblMIDIAllStopNote)
        resources.ApplyResources(Me.grpMIDIAllStop, "grpMIDIAllStop")
        Me.grpMIDIAllStop.Name = "grpMIDIAllStop"
        Me.grpMIDIAllStop.TabStop = False
        resources.ApplyResources(Me.chkMIDIAllStopActive, "chkMIDIAllStopActive")
        Me.chkMIDIAllStopActive.Name = "chkMIDIAllStopActive"
        Me.PreferencesToolTip.SetToolTip(Me.chkMIDIAllStopActive, resources.GetString("chkMIDIAllStopActive.ToolTip"))
        Me.chkMIDIAllStopActive.UseVisualStyleBackColor = True
        Me.cmbMIDIAllStopChannel.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMIDIAllStopChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIDIAllStopChannel.ForeColor = System.Drawing.Color.Black
        Me.cmbMIDIAllStopChannel.FormattingEnabled = True
        Me.cmbMIDIAllStopChannel.Items.AddRange(New Object() {resources.GetString("cmbMIDIAllStopChannel.Items"), resources.GetString("cmbMIDIAllStopChannel.Items1"), resources.GetString("cmbMIDIAllStopChannel.Items2"), resources.GetString("cmbMIDIAllStopChannel.Items3"), resources.GetString("cmbMIDIAllStopChannel.Items4"), resources.GetString("cmbMIDIAllStopChannel.Items5"), resources.GetString("cmbMIDIAllStopChannel.Items6"), resources.GetString("cmbMIDIAllStopChannel.Items7"), resources.GetString("cmbMIDIAllStopChannel.Items8"), resources.GetString("cmbMIDIAllStopChannel.Items9"), resources.GetString("cmbMIDIAllStopChannel.Items10"), resources.GetString("cmbMIDIAllStopChannel.Items11"), resources.GetString("cmbMIDIAllStopChannel.Items12"), resources.GetString("cmbMIDIAllStopChannel.Items13"), resources.GetString("cmbMIDIAllStopChannel.Items14"), resources.GetString("cmbMIDIAllStopChannel.Items15")})
        resources.ApplyResources(Me.cmbMIDIAllStopChannel, "cmbMIDIAllStopChannel")
        Me.cmbMIDIAllStopChannel.Name = "cmbMIDIAllStopChannel"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMIDIAllStopChannel, resources.GetString("cmbMIDIAllStopChannel.ToolTip"))
        resources.ApplyResources(Me.lblMIDIAllStopChannel, "lblMIDIAllStopChannel")
        Me.lblMIDIAllStopChannel.Name = "lblMIDIAllStopChannel"
        Me.PreferencesToolTip.SetToolTip(Me.lblMIDIAllStopChannel, resources.GetString("lblMIDIAllStopChannel.ToolTip"))
        Me.cmbMIDIAllStopNote.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMIDIAllStopNote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIDIAllStopNote.ForeColor = System.Drawing.Color.Black
        Me.cmbMIDIAllStopNote.FormattingEnabled = True
        resources.ApplyResources(Me.cmbMIDIAllStopNote, "cmbMIDIAllStopNote")
        Me.cmbMIDIAllStopNote.Name = "cmbMIDIAllStopNote"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMIDIAllStopNote, resources.GetString("cmbMIDIAllStopNote.ToolTip"))
        resources.ApplyResources(Me.lblMIDIAllStopNote, "lblMIDIAllStopNote")
        Me.lblMIDIAllStopNote.Name = "lblMIDIAllStopNote"
        Me.PreferencesToolTip.SetToolTip(Me.lblMIDIAllStopNote, resources.GetString("lblMIDIAllStopNote.ToolTip"))
        Me.grpMidiAutoSelOffset.Controls.Add(Me.cmbMidiAutoSelOffset)
        Me.grpMidiAutoSelOffset.Controls.Add(Me.lblMidiAutoSelOffset)
        resources.ApplyResources(Me.grpMidiAutoSelOffset, "grpMidiAutoSelOffset")
        Me.grpMidiAutoSelOffset.Name = "grpMidiAutoSelOffset"
        Me.grpMidiAutoSelOffset.TabStop = False
        Me.cmbMidiAutoSelOffset.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMidiAutoSelOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMidiAutoSelOffset.ForeColor = System.Drawing.Color.Black
        Me.cmbMidiAutoSelOffset.FormattingEnabled = True
        Me.cmbMidiAutoSelOffset.Items.AddRange(New Object() {resources.GetString("cmbMidiAutoSelOffset.Items"), resources.GetString("cmbMidiAutoSelOffset.Items1"), resources.GetString("cmbMidiAutoSelOffset.Items2"), resources.GetString("cmbMidiAutoSelOffset.Items3"), resources.GetString("cmbMidiAutoSelOffset.Items4"), resources.GetString("cmbMidiAutoSelOffset.Items5"), resources.GetString("cmbMidiAutoSelOffset.Items6"), resources.GetString("cmbMidiAutoSelOffset.Items7"), resources.GetString("cmbMidiAutoSelOffset.Items8"), resources.GetString("cmbMidiAutoSelOffset.Items9"), resources.GetString("cmbMidiAutoSelOffset.Items10")})
        resources.ApplyResources(Me.cmbMidiAutoSelOffset, "cmbMidiAutoSelOffset")
        Me.cmbMidiAutoSelOffset.Name = "cmbMidiAutoSelOffset"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMidiAutoSelOffset, resources.GetString("cmbMidiAutoSelOffset.ToolTip"))
        resources.ApplyResources(Me.lblMidiAutoSelOffset, "lblMidiAutoSelOffset")
        Me.lblMidiAutoSelOffset.Name = "lblMidiAutoSelOffset"
        Me.PreferencesToolTip.SetToolTip(Me.lblMidiAutoSelOffset, resources.GetString("lblMidiAutoSelOffset.ToolTip"))
        Me.grpMTC.Controls.Add(Me.chkMTCDetectGaps)
        Me.grpMTC.Controls.Add(Me.chkMTCLatencyCompensation)
        Me.grpMTC.Controls.Add(Me.chkMTCLoopPlayback)
        Me.grpMTC.Controls.Add(Me.chkMTCStopSounds)
        Me.grpMTC.Controls.Add(Me.cmbMTCFrameRate)
        Me.grpMTC.Controls.Add(Me.chkMTCReaderActive)
        Me.grpMTC.Controls.Add(Me.lblMTCFrameRate)
        resources.ApplyResources(Me.grpMTC, "grpMTC")
        Me.grpMTC.Name = "grpMTC"
        Me.grpMTC.TabStop = False
        resources.ApplyResources(Me.chkMTCDetectGaps, "chkMTCDetectGaps")
        Me.chkMTCDetectGaps.Name = "chkMTCDetectGaps"
        Me.PreferencesToolTip.SetToolTip(Me.chkMTCDetectGaps, resources.GetString("chkMTCDetectGaps.ToolTip"))
        Me.chkMTCDetectGaps.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkMTCLatencyCompensation, "chkMTCLatencyCompensation")
        Me.chkMTCLatencyCompensation.Name = "chkMTCLatencyCompensation"
        Me.PreferencesToolTip.SetToolTip(Me.chkMTCLatencyCompensation, resources.GetString("chkMTCLatencyCompensation.ToolTip"))
        Me.chkMTCLatencyCompensation.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkMTCLoopPlayback, "chkMTCLoopPlayback")
        Me.chkMTCLoopPlayback.Name = "chkMTCLoopPlayback"
        Me.PreferencesToolTip.SetToolTip(Me.chkMTCLoopPlayback, resources.GetString("chkMTCLoopPlayback.ToolTip"))
        Me.chkMTCLoopPlayback.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkMTCStopSounds, "chkMTCStopSounds")
        Me.chkMTCStopSounds.Name = "chkMTCStopSounds"
        Me.PreferencesToolTip.SetToolTip(Me.chkMTCStopSounds, resources.GetString("chkMTCStopSounds.ToolTip"))
        Me.chkMTCStopSounds.UseVisualStyleBackColor = True
        Me.cmbMTCFrameRate.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMTCFrameRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMTCFrameRate.ForeColor = System.Drawing.Color.Black
        Me.cmbMTCFrameRate.FormattingEnabled = True
        Me.cmbMTCFrameRate.Items.AddRange(New Object() {resources.GetString("cmbMTCFrameRate.Items"), resources.GetString("cmbMTCFrameRate.Items1"), resources.GetString("cmbMTCFrameRate.Items2")})
        resources.ApplyResources(Me.cmbMTCFrameRate, "cmbMTCFrameRate")
        Me.cmbMTCFrameRate.Name = "cmbMTCFrameRate"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMTCFrameRate, resources.GetString("cmbMTCFrameRate.ToolTip"))
        resources.ApplyResources(Me.chkMTCReaderActive, "chkMTCReaderActive")
        Me.chkMTCReaderActive.Name = "chkMTCReaderActive"
        Me.PreferencesToolTip.SetToolTip(Me.chkMTCReaderActive, resources.GetString("chkMTCReaderActive.ToolTip"))
        Me.chkMTCReaderActive.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblMTCFrameRate, "lblMTCFrameRate")
        Me.lblMTCFrameRate.Name = "lblMTCFrameRate"
        Me.PreferencesToolTip.SetToolTip(Me.lblMTCFrameRate, resources.GetString("lblMTCFrameRate.ToolTip"))
        Me.grpMidiPRGChange.Controls.Add(Me.chkSendPRGChange)
        Me.grpMidiPRGChange.Controls.Add(Me.chkReceivePRGChange)
        Me.grpMidiPRGChange.Controls.Add(Me.lblMidiPRG)
        Me.grpMidiPRGChange.Controls.Add(Me.updMidiPRGChannel)
        resources.ApplyResources(Me.grpMidiPRGChange, "grpMidiPRGChange")
        Me.grpMidiPRGChange.Name = "grpMidiPRGChange"
        Me.grpMidiPRGChange.TabStop = False
        resources.ApplyResources(Me.chkSendPRGChange, "chkSendPRGChange")
        Me.chkSendPRGChange.Name = "chkSendPRGChange"
        Me.PreferencesToolTip.SetToolTip(Me.chkSendPRGChange, resources.GetString("chkSendPRGChange.ToolTip"))
        Me.chkSendPRGChange.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkReceivePRGChange, "chkReceivePRGChange")
        Me.chkReceivePRGChange.Name = "chkReceivePRGChange"
        Me.PreferencesToolTip.SetToolTip(Me.chkReceivePRGChange, resources.GetString("chkReceivePRGChange.ToolTip"))
        Me.chkReceivePRGChange.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblMidiPRG, "lblMidiPRG")
        Me.lblMidiPRG.Name = "lblMidiPRG"
        Me.PreferencesToolTip.SetToolTip(Me.lblMidiPRG, resources.GetString("lblMidiPRG.ToolTip"))
        Me.updMidiPRGChannel.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updMidiPRGChannel, "updMidiPRGChannel")
        Me.updMidiPRGChannel.ForeColor = System.Drawing.Color.Black
        Me.updMidiPRGChannel.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.updMidiPRGChannel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updMidiPRGChannel.Name = "updMidiPRGChannel"
        Me.PreferencesToolTip.SetToolTip(Me.updMidiPRGChannel, resources.GetString("updMidiPRGChannel.ToolTip"))
        Me.updMidiPRGChannel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cmbMidiOutDevice.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMidiOutDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMidiOutDevice.ForeColor = System.Drawing.Color.Black
        Me.cmbMidiOutDevice.FormattingEnabled = True
        resources.ApplyResources(Me.cmbMidiOutDevice, "cmbMidiOutDevice")
        Me.cmbMidiOutDevice.Name = "cmbMidiOutDevice"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMidiOutDevice, resources.GetString("cmbMidiOutDevice.ToolTip"))
        Me.cmbMidiInDevice.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbMidiInDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMidiInDevice.ForeColor = System.Drawing.Color.Black
        Me.cmbMidiInDevice.FormattingEnabled = True
        resources.ApplyResources(Me.cmbMidiInDevice, "cmbMidiInDevice")
        Me.cmbMidiInDevice.Name = "cmbMidiInDevice"
        Me.PreferencesToolTip.SetToolTip(Me.cmbMidiInDevice, resources.GetString("cmbMidiInDevice.ToolTip"))
        resources.ApplyResources(Me.chkMidiOutEnabled, "chkMidiOutEnabled")
        Me.chkMidiOutEnabled.Name = "chkMidiOutEnabled"
        Me.PreferencesToolTip.SetToolTip(Me.chkMidiOutEnabled, resources.GetString("chkMidiOutEnabled.ToolTip"))
        Me.chkMidiOutEnabled.UseVisualStyleBackColor = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tabTD1Display As System.Windows.Forms.TabPage
    Friend WithEvents chkTR4Mode As System.Windows.Forms.CheckBox
    Friend WithEvents frmDM500TimeFormat As System.Windows.Forms.GroupBox
    Friend WithEvents optDM500TimeFormat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500TimeFormat_0 As System.Windows.Forms.RadioButton
    Friend WithEvents frmDM500DisplayStyle As System.Windows.Forms.GroupBox
    Friend WithEvents optDM500Size_5 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500Size_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500Size_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500Size_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500Size_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDM500Size_0 As System.Windows.Forms.RadioButton
    Friend WithEvents chkDM500SafetyMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkDM500Countdown As System.Windows.Forms.CheckBox
    Friend WithEvents chkDM500Progressbar As System.Windows.Forms.CheckBox
    Friend WithEvents lblDM500Brightness As System.Windows.Forms.Label
    Friend WithEvents cmbDM500Brightness As System.Windows.Forms.ComboBox
    Friend WithEvents chkDM500Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblDM500ComPort As System.Windows.Forms.Label
    Friend WithEvents cmbDM500ComPort As System.Windows.Forms.ComboBox
    Friend WithEvents tabTouchscreen As System.Windows.Forms.TabPage
    Friend WithEvents grpTouchscreenPlayButtonNaming As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnTouchscreenNamesOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTouchscreenNumbersAndNames As System.Windows.Forms.RadioButton
    Friend WithEvents grpTouchscreenDualViewSetup As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTouchScreenPixelSet As System.Windows.Forms.Button
    Friend WithEvents txtTouchScreenPixel As System.Windows.Forms.TextBox
    Friend WithEvents lblTouchscreenPixel As System.Windows.Forms.Label
    Friend WithEvents lblTouchscreenPosition As System.Windows.Forms.Label
    Friend WithEvents cmbTouchScreenPosition As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowTouchScreenOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents grpTouchscreenTFTResolution As System.Windows.Forms.GroupBox
    Friend WithEvents txtTouchscreenHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtTouchscreenWidth As System.Windows.Forms.TextBox
    Friend WithEvents rbtnTouchscreenResolutionUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTouchscreenResolution1024 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTouchscreenResolution800 As System.Windows.Forms.RadioButton
    Friend WithEvents tabMidiSetup As System.Windows.Forms.TabPage
    Friend WithEvents grpMIDIAllStop As System.Windows.Forms.GroupBox
    Friend WithEvents chkMIDIAllStopActive As System.Windows.Forms.CheckBox
    Friend WithEvents cmbMIDIAllStopChannel As System.Windows.Forms.ComboBox
    Friend WithEvents lblMIDIAllStopChannel As System.Windows.Forms.Label
    Friend WithEvents cmbMIDIAllStopNote As System.Windows.Forms.ComboBox
    Friend WithEvents lblMIDIAllStopNote As System.Windows.Forms.Label
    Friend WithEvents grpMidiAutoSelOffset As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMidiAutoSelOffset As System.Windows.Forms.ComboBox
    Friend WithEvents lblMidiAutoSelOffset As System.Windows.Forms.Label
    Friend WithEvents grpMTC As System.Windows.Forms.GroupBox
    Friend WithEvents chkMTCDetectGaps As System.Windows.Forms.CheckBox
    Friend WithEvents chkMTCLatencyCompensation As System.Windows.Forms.CheckBox
    Friend WithEvents chkMTCLoopPlayback As System.Windows.Forms.CheckBox
    Friend WithEvents chkMTCStopSounds As System.Windows.Forms.CheckBox
    Friend WithEvents cmbMTCFrameRate As System.Windows.Forms.ComboBox
    Friend WithEvents chkMTCReaderActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblMTCFrameRate As System.Windows.Forms.Label
    Friend WithEvents grpMidiPRGChange As System.Windows.Forms.GroupBox
    Friend WithEvents chkSendPRGChange As System.Windows.Forms.CheckBox
    Friend WithEvents chkReceivePRGChange As System.Windows.Forms.CheckBox
    Friend WithEvents lblMidiPRG As System.Windows.Forms.Label
    Friend WithEvents updMidiPRGChannel As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbMidiOutDevice As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMidiInDevice As System.Windows.Forms.ComboBox
    Friend WithEvents chkMidiOutEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkMidiInEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblMidiInDevice As System.Windows.Forms.Label
    Friend WithEvents lblMidiOutDevice As System.Windows.Forms.Label
    Friend WithEvents tabGPIO As System.Windows.Forms.TabPage
    Friend WithEvents btnGPIOReset As System.Windows.Forms.Button
    Friend WithEvents btnGPIOPaste As System.Windows.Forms.Button
    Friend WithEvents btnGPIOCopy As System.Windows.Forms.Button
    Friend WithEvents tabPIODevices As System.Windows.Forms.TabControl
    Friend WithEvents PIODevice1 As System.Windows.Forms.TabPage
    Friend WithEvents cmbPIOPolling As System.Windows.Forms.ComboBox
    Friend WithEvents lblPIOPolling As System.Windows.Forms.Label
    Friend WithEvents SfPIOGrid1 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents cmbPIOSystem As System.Windows.Forms.ComboBox
    Friend WithEvents lblPIOSystem As System.Windows.Forms.Label
    Friend WithEvents lblPIODeviceSerial1 As System.Windows.Forms.Label
    Friend WithEvents txtPIODeviceSerial1 As System.Windows.Forms.TextBox
    Friend WithEvents chkPIODeviceActive1 As System.Windows.Forms.CheckBox
    Friend WithEvents PIODevice2 As System.Windows.Forms.TabPage
    Friend WithEvents lblPIODeviceSerial2 As System.Windows.Forms.Label
    Friend WithEvents SfPIOGrid2 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents txtPIODeviceSerial2 As System.Windows.Forms.TextBox
    Friend WithEvents chkPIODeviceActive2 As System.Windows.Forms.CheckBox
    Friend WithEvents PIODevice3 As System.Windows.Forms.TabPage
    Friend WithEvents SfPIOGrid3 As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents lblPIODeviceSerial3 As System.Windows.Forms.Label
    Friend WithEvents txtPIODeviceSerial3 As System.Windows.Forms.TextBox
    Friend WithEvents chkPIODeviceActive3 As System.Windows.Forms.CheckBox
    Friend WithEvents grpPIOConfig As System.Windows.Forms.GroupBox
    Friend WithEvents chkPIOExtendedMode As System.Windows.Forms.CheckBox
    Friend WithEvents rbtnPIOPreset As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPIOPlaylist As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPIOGlobal As System.Windows.Forms.RadioButton
    Friend WithEvents tabXKeysRemotes As System.Windows.Forms.TabPage
    Friend WithEvents grpXKeysUSBDevice1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkXKeysBacklightFunctionKeys As System.Windows.Forms.CheckBox
    Friend WithEvents grpXKeysBacklightIntensity As System.Windows.Forms.GroupBox
    Friend WithEvents lblXKeysIntensityColor2 As System.Windows.Forms.Label
    Friend WithEvents sldXKeysIntensity2 As System.Windows.Forms.TrackBar
    Friend WithEvents lblXKeysIntensityColor1 As System.Windows.Forms.Label
    Friend WithEvents sldXKeysIntensity1 As System.Windows.Forms.TrackBar
    Friend WithEvents grpXKeysFlashLEDColor As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnXKeysFlashColor1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnXKeysFlashColor2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSaveBacklightStateToXKEEPROM As System.Windows.Forms.Button
    Friend WithEvents chkXKeysFlashButtonsWhenInPlay As System.Windows.Forms.CheckBox
    Friend WithEvents grpXKeysBacklightLEDColor As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnXKeysBacklightColor1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnXKeysBacklightColor2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblXKeysLayout As System.Windows.Forms.Label
    Friend WithEvents cmbXKeysLayout As System.Windows.Forms.ComboBox
    Friend WithEvents chkXKeysBacklight As System.Windows.Forms.CheckBox
    Friend WithEvents chkXKeysPlayButtonSelectsChannel As System.Windows.Forms.CheckBox
    Friend WithEvents txtXKeysDeviceInfo1 As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableXKeysDevice1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblXKeysDeviceInfo1 As System.Windows.Forms.Label
    Friend WithEvents tabLicense As System.Windows.Forms.TabPage
    Friend WithEvents btnLoadLicenseKey As System.Windows.Forms.Button
    Friend WithEvents txtLicenseStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseKey As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseSystemID As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseCity As System.Windows.Forms.TextBox
    Friend WithEvents txtLicensePostalCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseAdress As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseCompany As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblLicenseStatus As System.Windows.Forms.Label
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents lblLicenseCity As System.Windows.Forms.Label
    Friend WithEvents lblLicenseSystemID As System.Windows.Forms.Label
    Friend WithEvents lblLicensePostalcode As System.Windows.Forms.Label
    Friend WithEvents lblLicenseAdress As System.Windows.Forms.Label
    Friend WithEvents lblLicenseCompany As System.Windows.Forms.Label
    Friend WithEvents lblLicenseUserName As System.Windows.Forms.Label
    Friend WithEvents tabFolders As System.Windows.Forms.TabPage
    Friend WithEvents btnSelectExternalExternalApp As System.Windows.Forms.Button
    Friend WithEvents txtFoldersExternalExcelAppPath As System.Windows.Forms.TextBox
    Friend WithEvents lblFoldersExternalExcelApp As System.Windows.Forms.Label
    Friend WithEvents btnSelectChannelLayoutDirectory As System.Windows.Forms.Button
    Friend WithEvents btnSelectExternalWaveEditor As System.Windows.Forms.Button
    Friend WithEvents txtFoldersChannelLayoutDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtFoldersExternalWaveEditorPath As System.Windows.Forms.TextBox
    Friend WithEvents txtFoldersSoundDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtFoldersPlaylistDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtFoldersVSTEffectsDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblFoldersChannelLayout As System.Windows.Forms.Label
    Friend WithEvents txtFoldersLogFileDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblFoldersExternalWaveEditor As System.Windows.Forms.Label
    Friend WithEvents lblFoldersSounds As System.Windows.Forms.Label
    Friend WithEvents btnSelectLogFileDirectory As System.Windows.Forms.Button
    Friend WithEvents btnSelectVSTDirectory As System.Windows.Forms.Button
    Friend WithEvents btnSelectPlaylistDirectory As System.Windows.Forms.Button
    Friend WithEvents btnSelectSoundDirectory As System.Windows.Forms.Button
    Friend WithEvents lblFoldersVSTEffects As System.Windows.Forms.Label
    Friend WithEvents lblFoldersLogFiles As System.Windows.Forms.Label
    Friend WithEvents lblFoldersPlaylists As System.Windows.Forms.Label
    Friend WithEvents tabGlobal As System.Windows.Forms.TabPage
    Friend WithEvents grpFileButton As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnAddsMultipleSoundsToSoundlist As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnLoadsOneSoundOnly As System.Windows.Forms.RadioButton
    Friend WithEvents grpAddSounds As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnAddSoundsToAllChannelsInAllPresets As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAddSoundsToAllChannels As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAddSoundsToChannelOnly As System.Windows.Forms.RadioButton
    Friend WithEvents chkOpenExcelAppAfterTracksheetExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkWarnIfPlaylistChanges As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTooltips As System.Windows.Forms.CheckBox
    Friend WithEvents chkWarnIfPresetChanges As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoadLastPlaylist As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepPresetChanges As System.Windows.Forms.CheckBox
    Friend WithEvents grpInterfaceLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnDeutsch As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents tabLogging As System.Windows.Forms.TabPage
    Friend WithEvents chkOpenExcelAppAfterLogExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupLogFileIfNotEmpty As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowWarningIfLogNotEmpty As System.Windows.Forms.CheckBox
    Friend WithEvents chkChannelResumeCreatesLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkChannelRestartCreatesLog As System.Windows.Forms.CheckBox
    Friend WithEvents tabOutputDevice As System.Windows.Forms.TabPage
    Friend WithEvents grpPreviewChannel As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPreviewOutputSurroundChannel As System.Windows.Forms.ComboBox
    Friend WithEvents lblPreviewVolume As System.Windows.Forms.Label
    Friend WithEvents sldPreviewLevel As System.Windows.Forms.TrackBar
    Friend WithEvents cmbPreviewOutputDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents lblPreviewOutputDevice As System.Windows.Forms.Label
    Friend WithEvents lblPreviewOutputChannel As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeviceNamesReset As System.Windows.Forms.Button
    Friend WithEvents SfOutputDeviceNamesGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents btnDeviceNamesSave As System.Windows.Forms.Button
    Friend WithEvents tabAudioEngine As System.Windows.Forms.TabPage
    Friend WithEvents chkAutoCueDetection As System.Windows.Forms.CheckBox
    Friend WithEvents chkSwapRearAndCenterSpeakers As System.Windows.Forms.CheckBox
    Friend WithEvents btnSetDefaultVolume As System.Windows.Forms.Button
    Friend WithEvents updDefaultVolume As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDefaultVolume As System.Windows.Forms.Label
    Friend WithEvents updCuePointdB As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCuePointDetection As System.Windows.Forms.Label
    Friend WithEvents grpChannelPlayback As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFadeInTime As System.Windows.Forms.ComboBox
    Friend WithEvents lblFadeInTime As System.Windows.Forms.Label
    Friend WithEvents grpBufferSize As System.Windows.Forms.GroupBox
    Friend WithEvents btnASIOPanel As System.Windows.Forms.Button
    Friend WithEvents grpSampleRate As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnSampleRate96 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSampleRate88 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSampleRate48 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSampleRate44 As System.Windows.Forms.RadioButton
    Friend WithEvents grpAudioDriver As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnWASAPIDriver As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDirectSoundDriver As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnASIODriver As System.Windows.Forms.RadioButton
    Friend WithEvents tabPreferences As System.Windows.Forms.TabControl
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents grpOptionsAudio As System.Windows.Forms.GroupBox
    Friend WithEvents lblEndSignalRange As System.Windows.Forms.Label
    Friend WithEvents updEndSignalRange As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkJumpOnSoundEndOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkIndividualStopForPlayGroups As System.Windows.Forms.CheckBox
    Friend WithEvents chkRangePlaybackOnTheFly As System.Windows.Forms.CheckBox
    Friend WithEvents chkPreventClicks As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoadSoundsDelayed As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSoundLoadDelay As System.Windows.Forms.ComboBox
    Friend WithEvents lblmsec As System.Windows.Forms.Label
    Friend WithEvents grpOptionsGrid As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowStatusOnRowheader As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddPlusCharacterToChannelnumber As System.Windows.Forms.CheckBox
    Friend WithEvents chkPixelScrolling As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoadLastGridLayout As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoGridUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivateSoundlist As System.Windows.Forms.CheckBox
    Friend WithEvents chkSelectChannel As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseDropdowns As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeGPIOsInChannelOperations As System.Windows.Forms.CheckBox
    Friend WithEvents chkResetChannelWhenAllSoundsRemoved As System.Windows.Forms.CheckBox
    Friend WithEvents tabTRRemotes As System.Windows.Forms.TabPage
    Friend WithEvents lblTRComInterval As System.Windows.Forms.Label
    Friend WithEvents cmbTRCOMInterval As System.Windows.Forms.ComboBox
    Friend WithEvents grpTR3Remote As System.Windows.Forms.GroupBox
    Friend WithEvents chkTR3UseInfoFieldText As System.Windows.Forms.CheckBox
    Friend WithEvents chkTR3FlashChannelLeds As System.Windows.Forms.CheckBox
    Friend WithEvents chkTR3ShowCountdown As System.Windows.Forms.CheckBox
    Friend WithEvents btnTR3TFTCalibration As System.Windows.Forms.Button
    Friend WithEvents btnTR3FirmwareUpdate As System.Windows.Forms.Button
    Friend WithEvents chkTR3TouchscreenBuzzer As System.Windows.Forms.CheckBox
    Friend WithEvents chkTR3TouchscreenBeep As System.Windows.Forms.CheckBox
    Friend WithEvents lblTR3DisplayBrightness As System.Windows.Forms.Label
    Friend WithEvents updTR3DisplayBrightness As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTR3PlayButtonSelectsChannel As System.Windows.Forms.CheckBox
    Friend WithEvents lblTR3BacklightIntensity As System.Windows.Forms.Label
    Friend WithEvents updTR3BacklightIntensity As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbtnGTT70A8Channels As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnGTT70A32Channels As System.Windows.Forms.RadioButton
    Friend WithEvents grpTR2Remote As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnEA408ChannelDisplayWithPresetList As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEA408ChannelDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents chkEA408QuickSoundSelect As System.Windows.Forms.CheckBox
    Friend WithEvents grpTR1Remote As System.Windows.Forms.GroupBox
    Friend WithEvents lblEA9710DisplayContrast As System.Windows.Forms.Label
    Friend WithEvents updEA9710DisplayContrast As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkEA9710HotkeyMode As System.Windows.Forms.CheckBox
    Friend WithEvents rbtnEA9710DisplayLayout4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEA9710DisplayLayout3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEA9710DisplayLayout2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEA9710DisplayLayout1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblTRController As System.Windows.Forms.Label
    Friend WithEvents cmbTRController As System.Windows.Forms.ComboBox
    Friend WithEvents chkTREnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblTRComPort As System.Windows.Forms.Label
    Friend WithEvents cmbTRComPort As System.Windows.Forms.ComboBox
    Friend WithEvents tabJLCRemotes As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkJLCSongtitleOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCArtistnameOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCUseInfoText As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCAbbreviateNames As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCBlinkWhilePlay As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCInvertLCD As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCShowCountdown As System.Windows.Forms.CheckBox
    Friend WithEvents chkJLCDisplayChannelnumbers As System.Windows.Forms.CheckBox
    Friend WithEvents lblJLCController As System.Windows.Forms.Label
    Friend WithEvents cmbJLCController As System.Windows.Forms.ComboBox
    Friend WithEvents chkJLCEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblJLCComPort As System.Windows.Forms.Label
    Friend WithEvents cmbJLCComPort As System.Windows.Forms.ComboBox
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox

End Class
