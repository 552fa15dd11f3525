Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel

Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Preferences))
        Me.tabJLCRemotes.BackColor = System.Drawing.SystemColors.Control
        Me.tabJLCRemotes.Controls.Add(Me.GroupBox3)
        Me.tabJLCRemotes.Controls.Add(Me.chkJLCBlinkWhilePlay)
        Me.tabJLCRemotes.Controls.Add(Me.chkJLCInvertLCD)
        Me.tabJLCRemotes.Controls.Add(Me.chkJLCShowCountdown)
        Me.tabJLCRemotes.Controls.Add(Me.chkJLCDisplayChannelnumbers)
        Me.tabJLCRemotes.Controls.Add(Me.lblJLCController)
        Me.tabJLCRemotes.Controls.Add(Me.cmbJLCController)
        Me.tabJLCRemotes.Controls.Add(Me.chkJLCEnabled)
        Me.tabJLCRemotes.Controls.Add(Me.lblJLCComPort)
        Me.tabJLCRemotes.Controls.Add(Me.cmbJLCComPort)
        resources.ApplyResources(Me.tabJLCRemotes, "tabJLCRemotes")
        Me.tabJLCRemotes.Name = "tabJLCRemotes"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkJLCSongtitleOnly)
        Me.GroupBox3.Controls.Add(Me.chkJLCArtistnameOnly)
        Me.GroupBox3.Controls.Add(Me.chkJLCUseInfoText)
        Me.GroupBox3.Controls.Add(Me.chkJLCAbbreviateNames)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'chkJLCSongtitleOnly
        '
        resources.ApplyResources(Me.chkJLCSongtitleOnly, "chkJLCSongtitleOnly")
        Me.chkJLCSongtitleOnly.Name = "chkJLCSongtitleOnly"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCSongtitleOnly, resources.GetString("chkJLCSongtitleOnly.ToolTip"))
        Me.chkJLCSongtitleOnly.UseVisualStyleBackColor = True
        '
        'chkJLCArtistnameOnly
        '
        resources.ApplyResources(Me.chkJLCArtistnameOnly, "chkJLCArtistnameOnly")
        Me.chkJLCArtistnameOnly.Name = "chkJLCArtistnameOnly"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCArtistnameOnly, resources.GetString("chkJLCArtistnameOnly.ToolTip"))
        Me.chkJLCArtistnameOnly.UseVisualStyleBackColor = True
        '
        'chkJLCUseInfoText
        '
        resources.ApplyResources(Me.chkJLCUseInfoText, "chkJLCUseInfoText")
        Me.chkJLCUseInfoText.Name = "chkJLCUseInfoText"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCUseInfoText, resources.GetString("chkJLCUseInfoText.ToolTip"))
        Me.chkJLCUseInfoText.UseVisualStyleBackColor = True
        '
        'chkJLCAbbreviateNames
        '
        resources.ApplyResources(Me.chkJLCAbbreviateNames, "chkJLCAbbreviateNames")
        Me.chkJLCAbbreviateNames.Name = "chkJLCAbbreviateNames"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCAbbreviateNames, resources.GetString("chkJLCAbbreviateNames.ToolTip"))
        Me.chkJLCAbbreviateNames.UseVisualStyleBackColor = True
        '
        'chkJLCBlinkWhilePlay
        '
        resources.ApplyResources(Me.chkJLCBlinkWhilePlay, "chkJLCBlinkWhilePlay")
        Me.chkJLCBlinkWhilePlay.Name = "chkJLCBlinkWhilePlay"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCBlinkWhilePlay, resources.GetString("chkJLCBlinkWhilePlay.ToolTip"))
        Me.chkJLCBlinkWhilePlay.UseVisualStyleBackColor = True
        '
        'chkJLCInvertLCD
        '
        resources.ApplyResources(Me.chkJLCInvertLCD, "chkJLCInvertLCD")
        Me.chkJLCInvertLCD.Name = "chkJLCInvertLCD"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCInvertLCD, resources.GetString("chkJLCInvertLCD.ToolTip"))
        Me.chkJLCInvertLCD.UseVisualStyleBackColor = True
        '
        'chkJLCShowCountdown
        '
        resources.ApplyResources(Me.chkJLCShowCountdown, "chkJLCShowCountdown")
        Me.chkJLCShowCountdown.Name = "chkJLCShowCountdown"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCShowCountdown, resources.GetString("chkJLCShowCountdown.ToolTip"))
        Me.chkJLCShowCountdown.UseVisualStyleBackColor = True
        '
        'chkJLCDisplayChannelnumbers
        '
        resources.ApplyResources(Me.chkJLCDisplayChannelnumbers, "chkJLCDisplayChannelnumbers")
        Me.chkJLCDisplayChannelnumbers.Name = "chkJLCDisplayChannelnumbers"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCDisplayChannelnumbers, resources.GetString("chkJLCDisplayChannelnumbers.ToolTip"))
        Me.chkJLCDisplayChannelnumbers.UseVisualStyleBackColor = True
        '
        'lblJLCController
        '
        resources.ApplyResources(Me.lblJLCController, "lblJLCController")
        Me.lblJLCController.Name = "lblJLCController"
        Me.PreferencesToolTip.SetToolTip(Me.lblJLCController, resources.GetString("lblJLCController.ToolTip"))
        '
        'cmbJLCController
        '
        Me.cmbJLCController.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbJLCController.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbJLCController.ForeColor = System.Drawing.Color.Black
        Me.cmbJLCController.FormattingEnabled = True
        Me.cmbJLCController.Items.AddRange(New Object() {resources.GetString("cmbJLCController.Items")})
        resources.ApplyResources(Me.cmbJLCController, "cmbJLCController")
        Me.cmbJLCController.Name = "cmbJLCController"
        Me.PreferencesToolTip.SetToolTip(Me.cmbJLCController, resources.GetString("cmbJLCController.ToolTip"))
        '
        'chkJLCEnabled
        '
        resources.ApplyResources(Me.chkJLCEnabled, "chkJLCEnabled")
        Me.chkJLCEnabled.Name = "chkJLCEnabled"
        Me.PreferencesToolTip.SetToolTip(Me.chkJLCEnabled, resources.GetString("chkJLCEnabled.ToolTip"))
        Me.chkJLCEnabled.UseVisualStyleBackColor = True
        '
        'lblJLCComPort
        '
        resources.ApplyResources(Me.lblJLCComPort, "lblJLCComPort")
        Me.lblJLCComPort.Name = "lblJLCComPort"
        Me.PreferencesToolTip.SetToolTip(Me.lblJLCComPort, resources.GetString("lblJLCComPort.ToolTip"))
        '
        'cmbJLCComPort
        '
        Me.cmbJLCComPort.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbJLCComPort.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbJLCComPort.ForeColor = System.Drawing.Color.Black
        Me.cmbJLCComPort.FormattingEnabled = True
        Me.cmbJLCComPort.Items.AddRange(New Object() {resources.GetString("cmbJLCComPort.Items"), resources.GetString("cmbJLCComPort.Items1"), resources.GetString("cmbJLCComPort.Items2"), resources.GetString("cmbJLCComPort.Items3"), resources.GetString("cmbJLCComPort.Items4"), resources.GetString("cmbJLCComPort.Items5"), resources.GetString("cmbJLCComPort.Items6"), resources.GetString("cmbJLCComPort.Items7"), resources.GetString("cmbJLCComPort.Items8"), resources.GetString("cmbJLCComPort.Items9")})
        resources.ApplyResources(Me.cmbJLCComPort, "cmbJLCComPort")
        Me.cmbJLCComPort.Name = "cmbJLCComPort"
        Me.PreferencesToolTip.SetToolTip(Me.cmbJLCComPort, resources.GetString("cmbJLCComPort.ToolTip"))
        '
        'PreferencesToolTip
        '
        Me.PreferencesToolTip.AutoPopDelay = 3000
        Me.PreferencesToolTip.InitialDelay = 500
        Me.PreferencesToolTip.ReshowDelay = 100
        Me.PreferencesToolTip.ShowAlways = True
        Me.PreferencesToolTip.UseAnimation = False
        Me.PreferencesToolTip.UseFading = False
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'ADX3
        '
        resources.ApplyResources(Me.ADX3, "ADX3")
        Me.ADX3.Name = "ADX3"
        Me.ADX3.OcxState = CType(resources.GetObject("ADX3.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ADX1
        '
        resources.ApplyResources(Me.ADX1, "ADX1")
        Me.ADX1.Name = "ADX1"
        Me.ADX1.OcxState = CType(resources.GetObject("ADX1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ADX2
        '
        resources.ApplyResources(Me.ADX2, "ADX2")
        Me.ADX2.Name = "ADX2"
        Me.ADX2.OcxState = CType(resources.GetObject("ADX2.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Preferences
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.ADX3)
        Me.Controls.Add(Me.ADX2)
        Me.Controls.Add(Me.ADX1)
        Me.Controls.Add(Me.tabPreferences)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.tabTD1Display.ResumeLayout(False)
        Me.tabTD1Display.PerformLayout()
        Me.frmDM500TimeFormat.ResumeLayout(False)
        Me.frmDM500TimeFormat.PerformLayout()
        Me.frmDM500DisplayStyle.ResumeLayout(False)
        Me.frmDM500DisplayStyle.PerformLayout()
        Me.tabTouchscreen.ResumeLayout(False)
        Me.grpTouchscreenPlayButtonNaming.ResumeLayout(False)
        Me.grpTouchscreenPlayButtonNaming.PerformLayout()
        Me.grpTouchscreenDualViewSetup.ResumeLayout(False)
        Me.grpTouchscreenDualViewSetup.PerformLayout()
        Me.grpTouchscreenTFTResolution.ResumeLayout(False)
        Me.grpTouchscreenTFTResolution.PerformLayout()
        Me.tabMidiSetup.ResumeLayout(False)
        Me.tabMidiSetup.PerformLayout()
        Me.grpMIDIAllStop.ResumeLayout(False)
        Me.grpMIDIAllStop.PerformLayout()
        Me.grpMidiAutoSelOffset.ResumeLayout(False)
        Me.grpMidiAutoSelOffset.PerformLayout()
        Me.grpMTC.ResumeLayout(False)
        Me.grpMTC.PerformLayout()
        Me.grpMidiPRGChange.ResumeLayout(False)
        Me.grpMidiPRGChange.PerformLayout()
        CType(Me.updMidiPRGChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGPIO.ResumeLayout(False)
        Me.tabPIODevices.ResumeLayout(False)
        Me.PIODevice1.ResumeLayout(False)
        Me.PIODevice1.PerformLayout()
        CType(Me.SfPIOGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PIODevice2.ResumeLayout(False)
        Me.PIODevice2.PerformLayout()
        CType(Me.SfPIOGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PIODevice3.ResumeLayout(False)
        Me.PIODevice3.PerformLayout()
        CType(Me.SfPIOGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPIOConfig.ResumeLayout(False)
        Me.grpPIOConfig.PerformLayout()
        Me.tabXKeysRemotes.ResumeLayout(False)
        Me.grpXKeysUSBDevice1.ResumeLayout(False)
        Me.grpXKeysUSBDevice1.PerformLayout()
        Me.grpXKeysBacklightIntensity.ResumeLayout(False)
        Me.grpXKeysBacklightIntensity.PerformLayout()
        CType(Me.sldXKeysIntensity2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sldXKeysIntensity1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpXKeysFlashLEDColor.ResumeLayout(False)
        Me.grpXKeysFlashLEDColor.PerformLayout()
        Me.grpXKeysBacklightLEDColor.ResumeLayout(False)
        Me.grpXKeysBacklightLEDColor.PerformLayout()
        Me.tabLicense.ResumeLayout(False)
        Me.tabLicense.PerformLayout()
        Me.tabFolders.ResumeLayout(False)
        Me.tabFolders.PerformLayout()
        Me.tabGlobal.ResumeLayout(False)
        Me.tabGlobal.PerformLayout()
        Me.grpFileButton.ResumeLayout(False)
        Me.grpFileButton.PerformLayout()
        Me.grpAddSounds.ResumeLayout(False)
        Me.grpAddSounds.PerformLayout()
        Me.grpInterfaceLanguage.ResumeLayout(False)
        Me.grpInterfaceLanguage.PerformLayout()
        Me.tabLogging.ResumeLayout(False)
        Me.tabLogging.PerformLayout()
        Me.tabOutputDevice.ResumeLayout(False)
        Me.grpPreviewChannel.ResumeLayout(False)
        Me.grpPreviewChannel.PerformLayout()
        CType(Me.sldPreviewLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.SfOutputDeviceNamesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAudioEngine.ResumeLayout(False)
        Me.tabAudioEngine.PerformLayout()
        CType(Me.updDefaultVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updCuePointdB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChannelPlayback.ResumeLayout(False)
        Me.grpChannelPlayback.PerformLayout()
        Me.grpBufferSize.ResumeLayout(False)
        Me.grpBufferSize.PerformLayout()
        Me.grpSampleRate.ResumeLayout(False)
        Me.grpSampleRate.PerformLayout()
        Me.grpAudioDriver.ResumeLayout(False)
        Me.grpAudioDriver.PerformLayout()
        Me.tabPreferences.ResumeLayout(False)
        Me.tabAdvanced.ResumeLayout(False)
        Me.tabAdvanced.PerformLayout()
        Me.grpOptionsAudio.ResumeLayout(False)
        Me.grpOptionsAudio.PerformLayout()
        CType(Me.updEndSignalRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionsGrid.ResumeLayout(False)
        Me.grpOptionsGrid.PerformLayout()
        Me.tabTRRemotes.ResumeLayout(False)
        Me.tabTRRemotes.PerformLayout()
        Me.grpTR3Remote.ResumeLayout(False)
        Me.grpTR3Remote.PerformLayout()
        CType(Me.updTR3DisplayBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updTR3BacklightIntensity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTR2Remote.ResumeLayout(False)
        Me.grpTR2Remote.PerformLayout()
        Me.grpTR1Remote.ResumeLayout(False)
        Me.grpTR1Remote.PerformLayout()
        CType(Me.updEA9710DisplayContrast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJLCRemotes.ResumeLayout(False)
        Me.tabJLCRemotes.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.ADX3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADX2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
