' Drives the USB keypads opened through PIEHid32Net. It finds the attached device and keeps its
' product ID in XKeysModel, then turns raw input reports into play, channel-select, preset and
' option actions, and writes output reports that set LEDs and backlights. Each model has its own
' scan routine. The scan decodes bits from XKeysDataIn into a local pkey_now array and compares it
' with the shared Play_Key_Pressed or Function_Key_Pressed array, so each key fires once when
' pressed and once when released, into a dispatcher for that model. All writers build their report
' in the single shared XKeysDataOut buffer, send it with WriteData, and return early unless
' XKeysDeviceEnabled is True, so Enumerate_XKeys_Devices must size the buffers and the flag must
' be set before any Init routine runs. Most routines jump to an ErrorHandler label at their end on
' any runtime error, so a failure silently drops the rest of that routine.
Imports PIEHid32Net

Module XKeys

    ''' <summary>
    ''' Index into XKeysDevices of the device that is opened, read and written;
    ''' Enumerate_XKeys_Devices sets it to 0 in every pass, so the first enumerated device is always
    ''' the one used.
    ''' </summary>
    Public XKeysDeviceID As Integer
    ''' <summary>
    ''' Device list returned by PIEDevice.EnumeratePIE; it holds nothing usable until
    ''' Enumerate_XKeys_Devices has run, and every write indexes it with XKeysDeviceID.
    ''' </summary>
    Public XKeysDevices As PIEDevice()
    ''' <summary>
    ''' USB product ID of the detected device, compared in every Select Case on the model; 0 means
    ''' enumeration found nothing, and an ID not listed in a Select Case leads to no action there.
    ''' </summary>
    Public XKeysModel As Integer = 0
    ''' <summary>
    ''' Last seen state of each play key, used from index 1 to 64 (element 0 is not used). Every
    ''' model's scan shares it, so a press recorded by one scan stays set until a later scan sees
    ''' that key index up and raises its release.
    ''' </summary>
    Public Play_Key_Pressed(64) As Boolean
    ''' <summary>
    ''' Edge memory for function keys, also counted from 1; the models reuse the low indices, for
    ''' example 1 to 18 for the Pro scan, 1 to 16 for the XK80 scan and 1 to 2 for the XK24 scan.
    ''' </summary>
    Public Function_Key_Pressed(64) As Boolean
    ''' <summary>
    ''' True while a shift key is held. The 128 and 84 scans copy it straight from the report on
    ''' every scan, while the XK80 scan sets it when function key 15 goes down and clears it when it
    ''' comes up. Play-key dispatchers read it to switch from playing to channel selection.
    ''' </summary>
    Public Shift_Key_Pressed As Boolean
    ''' <summary>
    ''' Held state of Pro function key 17; while it is True a play-key press selects that channel
    ''' instead of playing it.
    ''' </summary>
    Public Select_Channel_Pressed As Boolean
    ''' <summary>
    ''' Gate for every output write in this module. It becomes True only after SetupInterface
    ''' returns 0, and goes back to False when no device is found, the interface fails to open, or
    ''' the device is disconnected.
    ''' </summary>
    Public XKeysDeviceEnabled As Boolean

    ''' <summary>
    ''' Key number stored by XKeys_KeyRepeat_Start and set back to 0 by XKeys_KeyRepeat_Stop.
    ''' </summary>
    Public XKeysRepeatKey As Long
    ''' <summary>
    ''' Raised by XKeys_KeyRepeat_Start each time a repeating key goes down; no routine in this
    ''' module lowers it.
    ''' </summary>
    Public XKeysRepeatDelay As Boolean

    ''' <summary>
    ''' Input report buffer. Enumerate_XKeys_Devices sizes it to ReadLength + 1 bytes, and the scans
    ''' index it directly at positions up to 19, so a report shorter than that raises an error that
    ''' ends the scan without any key events.
    ''' </summary>
    Public XKeysDataIn() As Byte
    ''' <summary>
    ''' Output report buffer shared by all writers, WriteLength bytes long (indices 0 to WriteLength
    ''' - 1). Writers that zero up to index 35 need at least 36 bytes. Writers that set only indices
    ''' 0 to 8 leave the later bytes holding whatever the previous command put there.
    ''' </summary>
    Public XKeysDataOut() As Byte
    ''' <summary>
    ''' Chooses the bit-to-key mapping in XKeys_Pro_DetectPlayKeys. Values 0 and 1 assign the same
    ''' input bits to different key numbers; any other value maps no keys at all, so every recorded
    ''' play press is then reported as released.
    ''' </summary>
    Public XKeysLayout As Byte

    ''' <summary>
    ''' Bit masks filled by XKeys_Stick_MakeLedGroup: A collects playing channels 1 to 8 as bit
    ''' value 2^(channel-1), B collects channels 9 to 14 as 2^(channel-9). Both are cleared after
    ''' the flush call with channel 64 and in XKeys_Stick_Init.
    ''' </summary>
    Public XKeysStickLedsA As Integer
    Public XKeysStickLedsB As Integer

'***************************************************************************************************************************

    Public Sub ActivateXKeys()
        'Check if device is connected, and if yes initialize it.
        If Preferences.chkEnableXKeysDevice1.Checked = True Then
            ' Applies the enable checkbox. When it is checked, the routine enumerates again and
            ' then does one of three things: reports that no device was found, opens the device
            ' and starts the reading timer, or reports that opening failed. When it is unchecked,
            ' an open device has its LEDs blanked and is closed. Enumeration resets XKeysModel
            ' first, so the tests below see the hardware present now.
            Call Enumerate_XKeys_Devices()                                                              'Check if there is a xkeys USB device in the system.
            ' Model 0 means nothing was enumerated. The message texts depend on UILanguage: only
            ' the exact value "english" gets the English text, and any other value gets the German
            ' one. When ComMode is "TR-3" and chkTREnabled is enabled (its Enabled property, not
            ' Checked), the enable checkbox stays checked; in every other case it is cleared.
            If XKeysModel = 0 Then
                If RS232Remotes.ComMode = "TR-3" And Preferences.chkTREnabled.Enabled = True Then
                    If UILanguage = "english" Then
                        MessageBox.Show("No TR-3 keyboard found!", "USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Es wurde keine TR-3 Tastatur gefunden!", "USB Gerätefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    If UILanguage = "english" Then
                        MessageBox.Show("No X-Keys USB Device found!", "X-Keys USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Es wurde kein X-Keys USB Gerät gefunden!", "X-Keys USB Gerät Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Preferences.chkEnableXKeysDevice1.Checked = False
                End If
                ' Cleared in both no-device branches, so every LED and backlight writer stays
                ' inactive.
                XKeysDeviceEnabled = False
            Else
                ' SetupInterface returning 0 counts as success; any other value takes the failure
                ' branch, which shuts the timer and the flag off but leaves the checkbox checked.
                If XKeysDevices(XKeysDeviceID).SetupInterface = 0 Then                              'Initialize xkeysDevices.
                    XKeysDevices(XKeysDeviceID).suppressDuplicateReports = True                 'Tell the driver to strip identical packages.
                    ' Unlike EnableXKeys, this path starts the reading timer with whatever
                    ' Interval it already has.
                    MainForm.XKeysReader.Enabled = True                                         'Start XKeys interface reading timer.
                    ' The flag has to be True before InitializeXKeys, because each writer that
                    ' routine calls exits immediately while the flag is False.
                    XKeysDeviceEnabled = True
                    Call InitializeXKeys()
                Else
                    ' On an open failure the device description is replaced by "---". The device
                    ' text set during enumeration is therefore lost for this session until the
                    ' next enumeration.
                    Preferences.txtXKeysDeviceInfo1.Text = "---"
                    If RS232Remotes.ComMode = "TR-3" And Preferences.chkTREnabled.Enabled = True Then
                        If UILanguage = "english" Then
                            MessageBox.Show("Error while activating TR-3 keyboard!", "USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Fehler bei Verbindung mit TR-3 Tastatur!", "USB Gerätefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        If UILanguage = "english" Then
                            MessageBox.Show("Error while activating X-Keys USB device!", "X-Keys USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Fehler bei Verbindung zum X-Keys USB Gerät!", "X-Keys USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    MainForm.XKeysReader.Enabled = False                                        'Disable XKeys interface reading timer.
                    XKeysDeviceEnabled = False
                End If
            End If
        Else
            ' Only a device found by an earlier enumeration is shut down. This branch does not
            ' enumerate, so XKeysModel still holds the ID from the last enumeration.
            If XKeysModel <> 0 Then
                ' LEDs and backlights are cleared while the interface is still open and
                ' XKeysDeviceEnabled is still True, because the writers check that flag and write
                ' through that interface. Wait(250) then separates those writes from
                ' CloseInterface.
                Call DisconnectXKeys()                                                              'Reset all keys in device.
                Call Wait(250)
                XKeysDevices(XKeysDeviceID).CloseInterface()                                        'Disconnect device.
                ' The timer and the flag are switched off only after the interface is closed, so
                ' no scan or write is gated off before the close.
                MainForm.XKeysReader.Enabled = False                                                'Disable XKeys interface reading timer.
                XKeysDeviceEnabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Start-up counterpart of ActivateXKeys. It always enumerates, even when the checkbox is off,
    ''' and opens the device only when the box is checked and the model is neither 0 nor 1030. 1030
    ''' equals &amp;H406, the ID that InitializeXKeys drives through the matrix LED routines. No
    ''' message boxes are shown: an open failure only clears the flag and stops the timer, while
    ''' model 0 or 1030 unchecks the box.
    ''' </summary>
    Public Sub EnableXKeys()
        'Check if device is connected, and if yes initialize it.
        SystemMessages.AddSystemMessage("Initializing X-Keys...", "Remote")
        Call Enumerate_XKeys_Devices()                                                              'Check if there is a xkeys USB device in the system.
        If Preferences.chkEnableXKeysDevice1.Checked = True Then
            If XKeysModel = 1030 Then
                Preferences.chkEnableXKeysDevice1.Checked = False                                   'Switch off TR-3 keyboard.
            ElseIf XKeysModel > 0 Then
                ' SetupInterface is called on the entry chosen by XKeysDeviceID, which enumeration
                ' has just set to 0.
                If XKeysDevices(XKeysDeviceID).SetupInterface = 0 Then                          'Initialize xkeysDevices.
                    XKeysDevices(XKeysDeviceID).suppressDuplicateReports = True                 'Tell the driver to strip identical packages.
                    ' Sets the reading timer's Interval to 20 before enabling it; ActivateXKeys
                    ' never sets this value, so the first path to run decides the polling
                    ' interval.
                    MainForm.XKeysReader.Interval = 20
                    MainForm.XKeysReader.Enabled = True                                         'Start XKeys interface reading timer.
                    XKeysDeviceEnabled = True
                    Call InitializeXKeys()
                Else
                    MainForm.XKeysReader.Enabled = False                                        'Disable XKeys interface reading timer.
                    XKeysDeviceEnabled = False
                End If
            Else
                Preferences.chkEnableXKeysDevice1.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the start-up output for the current model and enables the preference controls that fit
    ''' it, chosen by XKeysModel. VB's Select Case has no fall-through, so &amp;H306 matches an
    ''' empty branch and sends nothing, and IDs not listed do nothing at all. It must run after
    ''' XKeysDeviceEnabled is True, otherwise every write inside it is skipped.
    ''' </summary>
    Public Sub InitializeXKeys()
        Select Case XKeysModel
            Case Is = &H306 'This is the old type.
            Case Is = &H309 'This is the old type.
                Call XKeys_84_Init()
            Case Is = &H271                                                                         'This is the X-Keys stick (type 1).
                Call XKeys_Stick_Init()
                ' The two stick IDs enable only the backlight and flash checkboxes; the color,
                ' intensity and layout controls stay as Disable_Elements left them during
                ' enumeration.
                Preferences.chkXKeysBacklight.Enabled = True
                Preferences.chkXKeysFlashButtonsWhenInPlay.Enabled = True
            Case Is = &H2B5                                                                         'This is the X-Keys stick (type 2).
                Call XKeys_Stick_Init()
                Preferences.chkXKeysBacklight.Enabled = True
                Preferences.chkXKeysFlashButtonsWhenInPlay.Enabled = True
            Case Is = &H291                                                                         'This is X-Keys Professional (FC72).
                Call XKeys_Pro_Init()
                ' The two Pro IDs enable the layout selector. XKeysLayout, read in
                ' XKeys_Pro_DetectPlayKeys, is the value that decides the key numbering there.
                Preferences.lblXKeysLayout.Enabled = True
                Preferences.cmbXKeysLayout.Enabled = True
            Case Is = &H2A7                                                                         'This is X-keys Professional (EN-1, CH-1, CH-4 CH-7).
                Call XKeys_Pro_Init()
                Preferences.lblXKeysLayout.Enabled = True
                Preferences.cmbXKeysLayout.Enabled = True
            Case Is = &H403                                                                         'This is the X-Keys XK-24.
                Call XKeys_XK24_Init()
                ' The Init routine runs before the controls are enabled; both XK24 IDs share one
                ' control set and differ only in which Init routine they call, and those two
                ' bodies are the same.
                Call XKeys_XK24_Enable_Elements()
            Case Is = &H405                                                                         'This is the X-Keys XK-24 with B changes.
                Call XKeys_XK24_B_Init()
                Call XKeys_XK24_Enable_Elements()
            Case Is = &H406                                                                         'This is the TR-3 Remote
                ' For &H406 only the two indicator LEDs are set: green on and yellow off. Both
                ' flash when chkTR3FlashChannelLeds is checked. This is the same state
                ' XKeys_Matrix_Switch_Leds_based_on_TR3_Layer sets for screen 1, page 1.
                Call XKeys_Matrix_Switch_Green_LED(True, Preferences.chkTR3FlashChannelLeds.Checked)
                Call XKeys_Matrix_Switch_Yellow_LED(False, Preferences.chkTR3FlashChannelLeds.Checked)
            Case Is = &H441                                                                         'This is the X-Keys XK-80.
                Call XKeys_XK80_Init()
                Call XKeys_XK80_Enable_Elements()
        End Select
    End Sub

    ''' <summary>
    ''' Counterpart of InitializeXKeys, run before the interface is closed. It writes zero LED and
    ''' backlight states in the form the current model expects, then disables the preference
    ''' controls. The write calls depend on XKeysDeviceEnabled still being True when this routine is
    ''' entered.
    ''' </summary>
    Public Sub DisconnectXKeys()
        Select Case XKeysModel
            Case Is = &H306 'This is the old type.
            Case Is = &H309 'This is the old type.
                Call XKeys_84_Leds(&H0)
            Case Is = &H271                                                                         'This is the X-Keys stick.
                Call XKeys_Stick_Backlights(0)
                Call XKeys_Stick_Leds(&H0)
            Case Is = &H2B5                                                                         'This is the X-Keys stick.
                Call XKeys_Stick_Backlights(0)
                Call XKeys_Stick_Leds(&H0)
            Case Is = &H291                                                                         'This is X-Keys Professional (FC72).
                Call XKeys_Pro_Leds(0)
            Case Is = &H2A7                                                                         'This is X-keys Professional (EN-1, CH-1, CH-4 CH-7).
                Call XKeys_Pro_Leds(0)
            Case Is = &H403                                                                         'This is the X-Keys XK-24.
                ' Both backlight color layers, 0 and 1, are set to level 0 before the LED mode
                ' byte is cleared; the XK80 branch below uses the same order.
                Call XKeys_XK24_Backlight(0, 0)
                Call XKeys_XK24_Backlight(0, 1)
                Call XKeys_XK24_Leds(0)
            Case Is = &H405                                                                         'This is the X-Keys XK-24 with *B changes.
                Call XKeys_XK24_Backlight(0, 0)
                Call XKeys_XK24_Backlight(0, 1)
                Call XKeys_XK24_Leds(0)
            Case Is = &H406                                                                         'This is the TR-3 Remote
                Call XKeys_Matrix_Switch_Green_LED(False, False)
                Call XKeys_Matrix_Switch_Yellow_LED(False, False)
            Case Is = &H441                                                                         'This is the X-Keys XK-80.
                Call XKeys_XK80_Backlight(0, 0)
                Call XKeys_XK80_Backlight(0, 1)
                Call XKeys_XK80_Leds(0)
        End Select
        ' Disable_Elements runs after the model branch for every model, including &H306 and IDs
        ' with no branch, so the controls end up disabled in every case.
        Call Disable_Elements()
    End Sub

    ''' <summary>
    ''' Refreshes XKeysDevices, XKeysModel and the report buffers from the USB enumeration. With no
    ''' devices it leaves XKeysModel at 0 and returns before touching the preference controls or
    ''' resizing the buffers, so buffers from an earlier device stay as they were.
    ''' </summary>
    Public Sub Enumerate_XKeys_Devices()
        ' Enumeration replaces the whole array, so indices held from a previous call refer to the
        ' new list.
        XKeysDevices = PIEDevice.EnumeratePIE()                                                     'Find how many USB devices are connected.
        XKeysModel = 0
        If XKeysDevices.Length = 0 Then Exit Sub                                                    'Check how many devices are connected.

        'No return read data, nor set reset label in connection frame:
        Call Disable_Elements()

        'Define the device we are interested in for the sample:
        For i As Integer = 0 To XKeysDevices.Length - 1                                             'We are asuming that there is only one xkeys device connected.
            ' Each pass overwrites XKeysModel and the device text in preferences, so with several
            ' devices attached the last device enumerated decides both.
            XKeysModel = XKeysDevices(i).Pid                                                        'Set the XKeysModel using the Product ID.
            XKeysDeviceID = 0                                                                       'The ID doesn't matter if it is only one device connected.
            ' ReDim with upper bound ReadLength gives ReadLength + 1 bytes, while the output
            ' buffer below gets exactly WriteLength bytes (upper bound WriteLength - 1). Example:
            ' a WriteLength of 36 gives indices 0 to 35, which is as far as the longest writers in
            ' this module reach.
            ReDim XKeysDataIn(XKeysDevices(XKeysDeviceID).ReadLength)                               'Set array to input data length (XKeysDevices(ID).InputReportLength - 1).
            ReDim XKeysDataOut(XKeysDevices(XKeysDeviceID).WriteLength - 1)                         'Set array to output data length (XKeysDevices(ID).OutputReportLength - 1).
            Select Case XKeysModel
                Case Is = &H306                                                                     'This is the X-Keys 128 (first time used).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys 128 Device (96 Keys)"            'Update text in preferences.
                Case Is = &H309                                                                     'This is the X-Keys 84 Device (first time used).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys 84 Device (84 Keys)"             'Update text in preferences.
                Case Is = &H271                                                                     'This is the X-Keys stick (type 1) (16 keys).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys Stick Device (16 Keys)"          'Update text in preferences.
                Case Is = &H2B5                                                                     'This is the X-Keys stick (type 2) (16 keys).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys Stick Device (16 Keys)"          'Update text in preferences.
                Case Is = &H291                                                                     'This is X-Keys Professional (FC72) (58 keys). 
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys Professional Device (58 Keys)"   'Update text in preferences.
                Case Is = &H2A7                                                                     'This is X-Keys Professional (EN-1, CH-1, CH-4 CH-7) (58 keys).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys Professional Device (58 Keys)"   'Update text in preferences.
                Case Is = &H403                                                                     'This is the X-Keys XK-24.
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys XK-24 Device (24 Keys)"          'Update text in preferences.
                Case Is = &H405                                                                     'This is the X-Keys XK-24 with *B changes.
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys XK-24 Device (24 Keys)"          'Update text in preferences.
                Case Is = &H406                                                                     'This is the TR-3 Remote
                    Preferences.txtXKeysDeviceInfo1.Text = "TR-3 Remote Keyboard (32 Keys)"         'Update text in preferences.
                    ' Only the &H406 device disables the enable checkbox and the
                    ' play-selects-channel option, and nothing in this module enables them again,
                    ' so they stay disabled for the rest of the session.
                    Preferences.chkEnableXKeysDevice1.Enabled = False                               'TR-3 keyboard is disabled in connection tab.
                    Preferences.chkXKeysPlayButtonSelectsChannel.Enabled = False
                Case Is = &H441                                                                     'This is the X-Keys XK-80 (80 keys).
                    Preferences.txtXKeysDeviceInfo1.Text = "X-Keys XK-80 Device (80 Keys)"          'Update text in preferences.
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Greys out every backlight, flash-color and intensity control. XKeys_XK24_Enable_Elements,
    ''' XKeys_XK80_Enable_Elements and InitializeXKeys then turn back on the subset their model
    ''' supports. The layout label and combo enabled for the Pro IDs are not touched here.
    ''' </summary>
    Public Sub Disable_Elements()
        Preferences.chkXKeysBacklight.Enabled = False
        Preferences.chkXKeysBacklightFunctionKeys.Enabled = False
        Preferences.grpXKeysBacklightLEDColor.Enabled = False
        Preferences.rbtnXKeysBacklightColor1.Enabled = False
        Preferences.rbtnXKeysBacklightColor2.Enabled = False
        Preferences.chkXKeysFlashButtonsWhenInPlay.Enabled = False
        Preferences.grpXKeysFlashLEDColor.Enabled = False
        Preferences.rbtnXKeysFlashColor1.Enabled = False
        Preferences.rbtnXKeysFlashColor2.Enabled = False
        Preferences.grpXKeysBacklightIntensity.Enabled = False
        Preferences.lblXKeysIntensityColor1.Enabled = False
        Preferences.sldXKeysIntensity1.Enabled = False
        Preferences.lblXKeysIntensityColor2.Enabled = False
        Preferences.sldXKeysIntensity2.Enabled = False
    End Sub

    ''' <summary>
    ''' Sends a fixed report, &amp;HC7 then &amp;H1 after the leading 0, with indices 3 to 35
    ''' zeroed. The WriteData return code is only stored in result, so a failed write goes
    ''' unnoticed. Needs the 36-byte buffer described at XKeysDataOut.
    ''' </summary>
    Public Sub XKeys_Save_Backlight_State_To_EEPROM()
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HC7
        XKeysDataOut(2) = &H1
        For i As Integer = 3 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
ErrorHandler:
    End Sub


'********************************************************************************************************************************************

'XKEYS 128 BARE BONES FUNCTION
' Chr(&H0)      Pipe (always 0x00)
' Chr(&H00)	    Not used
' Chr(&H7A)	    Packet type 1
' Chr(&H00)	    Not used
' Chr(&H01)	    Not used
' Chr(&H00)	    Key 1	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 2	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 3	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 4	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 5	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 6	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 7	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 8	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 9	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 10	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 1	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 2	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 3	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 4	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 5	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Shift Key
' Chr(&H00)	    Not used
' Chr(&H00)	    Not used
' Chr(&H00)	    Key 1	KEY_REL2 (when read) 
' Chr(&H00)	    Key 2	KEY_REL2 (when read) 
' Chr(&H00)	    Key 3	KEY_REL2 (when read) 
' Chr(&H00)	    Key 4	KEY_REL2 (when read) 
' Chr(&H00)	    Key 5	KEY_REL2 (when read) 
' Chr(&H00)	    Key 6	KEY_REL2 (when read) 
' Chr(&H00)	    Key 7	KEY_REL2 (when read) 
' Chr(&H00)	    Key 8	KEY_REL2 (when read) 
' Chr(&H00)	    Not used (padding) 


    Public Sub XKeys_128_DetectPlayKeys()
        ' Decodes the 32 play keys of the report and raises one press or release for each key
        ' whose state changed. Only reports whose byte 3 equals &H7A are decoded; any other report
        ' ends the routine before the comparison, so recorded key states stay unchanged. Key n
        ' comes from byte 4 + 2 × ((n-1) Mod 4) and bit 2^((n-1) \ 4). Example: for key 6, 5 Mod 4
        ' = 1 gives byte 6, and 5 \ 4 = 1 gives bit value 2.
        On Error GoTo ErrorHandler
        Dim i As Short
        ' Indices 1 to 32 are used and element 0 is ignored, matching the 1-based key numbers
        ' passed to the dispatcher.
        Dim pkey_now(32) As Boolean

        For i = 1 To 32
            pkey_now(i) = False
        Next

        If XKeysDataIn(3) = &H7A Then
            If (XKeysDataIn(4) And 1) Then pkey_now(1) = True
            If (XKeysDataIn(6) And 1) Then pkey_now(2) = True
            If (XKeysDataIn(8) And 1) Then pkey_now(3) = True
            If (XKeysDataIn(10) And 1) Then pkey_now(4) = True
            If (XKeysDataIn(4) And 2) Then pkey_now(5) = True
            If (XKeysDataIn(6) And 2) Then pkey_now(6) = True
            If (XKeysDataIn(8) And 2) Then pkey_now(7) = True
            If (XKeysDataIn(10) And 2) Then pkey_now(8) = True
            If (XKeysDataIn(4) And 4) Then pkey_now(9) = True
            If (XKeysDataIn(6) And 4) Then pkey_now(10) = True
            If (XKeysDataIn(8) And 4) Then pkey_now(11) = True
            If (XKeysDataIn(10) And 4) Then pkey_now(12) = True
            If (XKeysDataIn(4) And 8) Then pkey_now(13) = True
            If (XKeysDataIn(6) And 8) Then pkey_now(14) = True
            If (XKeysDataIn(8) And 8) Then pkey_now(15) = True
            If (XKeysDataIn(10) And 8) Then pkey_now(16) = True
            If (XKeysDataIn(4) And 16) Then pkey_now(17) = True
            If (XKeysDataIn(6) And 16) Then pkey_now(18) = True
            If (XKeysDataIn(8) And 16) Then pkey_now(19) = True
            If (XKeysDataIn(10) And 16) Then pkey_now(20) = True
            If (XKeysDataIn(4) And 32) Then pkey_now(21) = True
            If (XKeysDataIn(6) And 32) Then pkey_now(22) = True
            If (XKeysDataIn(8) And 32) Then pkey_now(23) = True
            If (XKeysDataIn(10) And 32) Then pkey_now(24) = True
            If (XKeysDataIn(4) And 64) Then pkey_now(25) = True
            If (XKeysDataIn(6) And 64) Then pkey_now(26) = True
            If (XKeysDataIn(8) And 64) Then pkey_now(27) = True
            If (XKeysDataIn(10) And 64) Then pkey_now(28) = True
            If (XKeysDataIn(4) And 128) Then pkey_now(29) = True
            If (XKeysDataIn(6) And 128) Then pkey_now(30) = True
            If (XKeysDataIn(8) And 128) Then pkey_now(31) = True
            If (XKeysDataIn(10) And 128) Then pkey_now(32) = True
        Else
            Exit Sub
        End If

        ' Edge detection against Play_Key_Pressed. The stored state changes before the dispatcher
        ' is called, so the key is recorded even if the dispatcher fails. When several keys change
        ' in one report, lower numbers are dispatched first.
        For i = 1 To 32
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_128_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_128_PlayKeys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    Public Sub XKeys_128_DetectFunctionKeys()
        ' Decodes 64 function-key bits from bytes 12 to 19 of a &H7A report. Key n comes from byte
        ' 12 + ((n-1) Mod 8) and bit 2^((n-1) \ 8). Example: for key 10, 9 Mod 8 = 1 gives byte
        ' 13, and 9 \ 8 = 1 gives bit value 2. Key 64 (byte 19, bit 128) is the shift key: it is
        ' copied to Shift_Key_Pressed instead of being dispatched.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(64) As Boolean

        For i = 1 To 64
            pkey_now(i) = False
        Next

        If XKeysDataIn(3) = &H7A Then                                                   'Packet Type 1
            If (XKeysDataIn(12) And 1) Then pkey_now(1) = True
            If (XKeysDataIn(13) And 1) Then pkey_now(2) = True
            If (XKeysDataIn(14) And 1) Then pkey_now(3) = True
            If (XKeysDataIn(15) And 1) Then pkey_now(4) = True
            If (XKeysDataIn(16) And 1) Then pkey_now(5) = True
            If (XKeysDataIn(17) And 1) Then pkey_now(6) = True
            If (XKeysDataIn(18) And 1) Then pkey_now(7) = True
            If (XKeysDataIn(19) And 1) Then pkey_now(8) = True
            If (XKeysDataIn(12) And 2) Then pkey_now(9) = True
            If (XKeysDataIn(13) And 2) Then pkey_now(10) = True
            If (XKeysDataIn(14) And 2) Then pkey_now(11) = True
            If (XKeysDataIn(15) And 2) Then pkey_now(12) = True
            If (XKeysDataIn(16) And 2) Then pkey_now(13) = True
            If (XKeysDataIn(17) And 2) Then pkey_now(14) = True
            If (XKeysDataIn(18) And 2) Then pkey_now(15) = True
            If (XKeysDataIn(19) And 2) Then pkey_now(16) = True
            If (XKeysDataIn(12) And 4) Then pkey_now(17) = True
            If (XKeysDataIn(13) And 4) Then pkey_now(18) = True
            If (XKeysDataIn(14) And 4) Then pkey_now(19) = True
            If (XKeysDataIn(15) And 4) Then pkey_now(20) = True
            If (XKeysDataIn(16) And 4) Then pkey_now(21) = True
            If (XKeysDataIn(17) And 4) Then pkey_now(22) = True
            If (XKeysDataIn(18) And 4) Then pkey_now(23) = True
            If (XKeysDataIn(19) And 4) Then pkey_now(24) = True
            If (XKeysDataIn(12) And 8) Then pkey_now(25) = True
            If (XKeysDataIn(13) And 8) Then pkey_now(26) = True
            If (XKeysDataIn(14) And 8) Then pkey_now(27) = True
            If (XKeysDataIn(15) And 8) Then pkey_now(28) = True
            If (XKeysDataIn(16) And 8) Then pkey_now(29) = True
            If (XKeysDataIn(17) And 8) Then pkey_now(30) = True
            If (XKeysDataIn(18) And 8) Then pkey_now(31) = True
            If (XKeysDataIn(19) And 8) Then pkey_now(32) = True
            If (XKeysDataIn(12) And 16) Then pkey_now(33) = True
            If (XKeysDataIn(13) And 16) Then pkey_now(34) = True
            If (XKeysDataIn(14) And 16) Then pkey_now(35) = True
            If (XKeysDataIn(15) And 16) Then pkey_now(36) = True
            If (XKeysDataIn(16) And 16) Then pkey_now(37) = True
            If (XKeysDataIn(17) And 16) Then pkey_now(38) = True
            If (XKeysDataIn(18) And 16) Then pkey_now(39) = True
            If (XKeysDataIn(19) And 16) Then pkey_now(40) = True
            If (XKeysDataIn(12) And 32) Then pkey_now(41) = True
            If (XKeysDataIn(13) And 32) Then pkey_now(42) = True
            If (XKeysDataIn(14) And 32) Then pkey_now(43) = True
            If (XKeysDataIn(15) And 32) Then pkey_now(44) = True
            If (XKeysDataIn(16) And 32) Then pkey_now(45) = True
            If (XKeysDataIn(17) And 32) Then pkey_now(46) = True
            If (XKeysDataIn(18) And 32) Then pkey_now(47) = True
            If (XKeysDataIn(19) And 32) Then pkey_now(48) = True
            If (XKeysDataIn(12) And 64) Then pkey_now(49) = True
            If (XKeysDataIn(13) And 64) Then pkey_now(50) = True
            If (XKeysDataIn(14) And 64) Then pkey_now(51) = True
            If (XKeysDataIn(15) And 64) Then pkey_now(52) = True
            If (XKeysDataIn(16) And 64) Then pkey_now(53) = True
            If (XKeysDataIn(17) And 64) Then pkey_now(54) = True
            If (XKeysDataIn(18) And 64) Then pkey_now(55) = True
            If (XKeysDataIn(19) And 64) Then pkey_now(56) = True
            If (XKeysDataIn(12) And 128) Then pkey_now(57) = True
            If (XKeysDataIn(13) And 128) Then pkey_now(58) = True
            If (XKeysDataIn(14) And 128) Then pkey_now(59) = True
            If (XKeysDataIn(15) And 128) Then pkey_now(60) = True
            If (XKeysDataIn(16) And 128) Then pkey_now(61) = True
            If (XKeysDataIn(17) And 128) Then pkey_now(62) = True
            If (XKeysDataIn(18) And 128) Then pkey_now(63) = True
            If (XKeysDataIn(19) And 128) Then pkey_now(64) = True
        Else
            Exit Sub
        End If

        ' Shift is refreshed on every &H7A report, before any key in this report is dispatched, so
        ' the actions below see the current shift state.
        Shift_Key_Pressed = pkey_now(64)

        ' Only keys 1 to 63 are dispatched. A press runs the action once and then arms the repeat
        ' timer; a release runs the release action and then stops the repeat. Holding a key
        ' therefore gives one action event here, and any further repeats depend on
        ' MainForm.XKeysTimer.
        For i = 1 To 63
            If pkey_now(i) And Function_Key_Pressed(i) = False Then
                Function_Key_Pressed(i) = True
                XKeys_128_FunctionKeysPressed(i)
                Call XKeys_KeyRepeat_Start(i)
            End If

            If pkey_now(i) = False And Function_Key_Pressed(i) Then
                Function_Key_Pressed(i) = False
                XKeys_128_FunctionKeysReleased(i)
                Call XKeys_KeyRepeat_Stop(i)
            End If

        Next

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Routes a play-key edge. Without shift, keys 1 to 32 play on press and are released on
    ''' release, and a press may also select the channel when chkXKeysPlayButtonSelectsChannel is
    ''' checked. With shift held, SelectChannel runs on both the press and the release edge and
    ''' nothing plays.
    ''' </summary>
    Public Sub XKeys_128_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler

        If Shift_Key_Pressed = False Then
            Select Case key
                Case 1 To 32
                    Select Case state
                        Case Is = False
                            Call PlayButtonReleased(key)
                        Case Is = True
                            Call PlayButtonPressed(key)
                            If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                                ' SelectChannel runs after PlayButtonPressed, so playback starts
                                ' before the selection moves to that channel.
                                Call SelectChannel(key)
                            End If
                    End Select
            End Select
        Else
            Call SelectChannel(key)
        End If


        ' The display refresh runs on every edge, press or release, with or without shift. On
        ' screens 21 and 22 it redraws only when the key differs from DM500ActiveChannel, so
        ' repeated edges on the active channel cost nothing.
        If Preferences.chkDM500Enabled.Checked = True Then
            Select Case DM500ActiveScreen
                Case Is = 1
                    Call DM500_Draw_Soundlist_Conditional(key, True)                    'Only draw when value changed. Key set to true due to XKeys pressed.
                    Call DM500_Cursor_Mainscreen(key)
                    Call DM500_Draw_Cursor_Mainscreen()
                    Call DM500_Draw_PauseState()
                Case Is = 21                                                            'Channel Ones Menu
                    If DM500ActiveChannel <> key Then
                        Call DM500_Draw_ChannelOptionsAll(key, True)                    'This functions updates all options active and non active.
                    End If
                Case Is = 22                                                            'Channel Tens Menu
                    If DM500ActiveChannel <> key Then
                        Call DM500_Draw_ChannelOptionsAll2(key, False)
                    End If
            End Select
        End If
        
ErrorHandler:
    End Sub

    Public Sub XKeys_128_FunctionKeysPressed(ByVal key As Long)
        ' Maps function keys 1 to 63 to actions. Nothing happens while SelectedChannel is above
        ' 32. While chkDM500Enabled is checked and DM500ActiveScreen is 10, only keys 51, 52, 55
        ' and 57 to 62 pass the filter. Keys 1 to 8 and 17 to 22 have no action here.
        On Error GoTo ErrorHandler                                                                      'If an error occurs while the program is starting ignore error.
        If SelectedChannel > 32 Then Exit Sub
        If Preferences.chkDM500Enabled.Checked = True And DM500ActiveScreen = 10 Then
            Select Case key
                Case 51, 52, 55, 57 To 62
                Case Else
                    Exit Sub
            End Select
        End If
        Select Case key
            Case 1 To 8
                If Shift_Key_Pressed = True Then

                Else

                End If
            Case 9
                Call XKeys_128_Set_DM500_Display_Style(0)
            Case 10
                Call XKeys_128_Set_DM500_Display_Style(1)
            Case 11
                Call XKeys_128_Set_DM500_Display_Style(2)
            Case 12
                Call XKeys_128_Set_DM500_Display_Style(3)
            Case 13
                Call XKeys_128_Set_DM500_Display_Style(4)
            Case 14
                Call XKeys_128_Set_DM500_Display_Style(5)
            Case 15
                Call XKeys_128_Display_Page_Minus()
            Case 16
                Call XKeys_128_Display_Page_Plus()
            Case 17
            Case 18
            Case 19
            Case 20
            Case 21
            Case 22
            Case 23
                Call XKeys_128_Show_Progressbar()                                                                          'Show progressbar in column.
            Case 24
                Call XKeys_128_Display_Countdown()
            Case 25
                Call XKeys_128_Option_Restart()
                ' Option keys 25 to 30 toggle an option of the selected channel and then scroll
                ' the grid so that channel's option cell is visible; keys 31 and 32 change group
                ' options without scrolling.
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Restart)
            Case 26
                Call XKeys_128_Option_Loop()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Loop)
            Case 27
                Call XKeys_128_Option_Pause()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Pause)
            Case 28
                Call XKeys_128_Option_PlayWhileHold()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Hold)
            Case 29
                Call XKeys_128_Option_JumpToNext()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Jump)
            Case 30
                Call XKeys_128_Option_Autostart()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Auto)
            Case 31
                Call XKeys_128_Option_PlayGroup()
            Case 32
                Call XKeys_128_Option_StopGroup()
            Case 33
                Call XKeys_128_Select_Preset()
            Case 34
                Call XKeys_128_Add_Preset()
            Case 35
                Call XKeys_128_Load_Playlist()
            Case 36
                Call XKeys_128_Load_Sound()
            Case 37
                Call XKeys_128_Select_Sound()
            Case 38
                Call XKeys_128_Channel_Setup()
            Case 39
                Call XKeys_128_Log_Off()
            Case 40
                Call XKeys_128_Log_On()
            Case 41
                Call DM500_Draw_RenamePreset()
            Case 42
                Call XKeys_128_Remove_Preset()
            Case 43
                Call XKeys_128_Save_Playlist()
            Case 44
                Call XKeys_128_Remove_Sound()
            Case 45
                Call XKeys_128_Remove_All()
            Case 46
                Call XKeys_128_Key_Minus()
            Case 47
                Call XKeys_128_Arrow_Up()
            Case 48
                Call XKeys_128_Key_Plus()
            Case 49
                Call Previous_Preset()
            Case 50
                Call Next_Preset()
            Case 51
                Call XKeys_128_Volume_Minus()
            Case 52
                Call XKeys_128_Volume_Plus()
            Case 53
                Call XKeys_128_Stop_All()
            Case 54
                Call XKeys_128_Arrow_Left()
            Case 55
                ' Keys 55 and 62 pass Enter and Cancel to the DM500 dispatchers and are among the
                ' keys let through on screen 10, together with volume, spool and preview keys.
                Call DM500_Dispatch_EnterKey()
            Case 56
                Call XKeys_128_Arrow_Right()
            Case 57
                ' The spool keys pass 1000 here, while the 84 mapping passes 5 for the same
                ' actions; spooling continues until the release handler calls
                ' XKeys_128_Spool_Stop.
                Call XKeys_128_Spool_Backward(1000)
            Case 58
                Call XKeys_128_Spool_Forward(1000)
            Case 59
                Call XKeys_128_Preview_Stop()
                Debug.Print("59 - Stop")
            Case 60
                Call XKeys_128_Preview_Pause()
                Debug.Print("60 - Pause")
            Case 61
                Call XKeys_128_Preview_Play()
                Debug.Print("61 - Play")
            Case 62
                Call DM500_Dispatch_CancelKey()
                Debug.Print("62 - Cance")
            Case 63
                Call XKeys_128_Arrow_Down()
                Debug.Print("63 - Down")
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Only keys 57, 58 and 61 have release actions. Releasing either spool key stops spooling.
    ''' Releasing key 61 with shift held acts only on a channel set to Hold: it stops the channel
    ''' when its Pause flag is False and pauses it when the flag is True. Without Hold nothing
    ''' happens.
    ''' </summary>
    Public Sub XKeys_128_FunctionKeysReleased(ByVal key As Short)

        Select Case key
            Case 57

                Call XKeys_128_Spool_Stop()

            Case 58

                Call XKeys_128_Spool_Stop()

            Case 61

                If Shift_Key_Pressed = True Then

                    If Preset_TempBuffer.Hold(SelectedChannel) = True And Preset_TempBuffer.Pause(SelectedChannel) = False Then

                        Call StopSound_Chain(SelectedChannel, ClickFix)

                    End If

                    If Preset_TempBuffer.Hold(SelectedChannel) = True And Preset_TempBuffer.Pause(SelectedChannel) = True Then

                        Call PauseSound_Chain(SelectedChannel)

                    End If

                End If

        End Select
    End Sub

    Public Sub XKeys_128_Draw_Spool_Time(ByVal channel As Long)
    End Sub

    ''' <summary>
    ''' Writes &amp;H96 with the state in byte 2 and zeros in bytes 3 to 8; bytes after 8 are sent
    ''' as the previous write left them. This is the same report XKeys_84_Leds builds.
    ''' </summary>
    Public Sub XKeys_128_Leds(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub                                 'Use actions based on XKeys layout.
        On Error GoTo ErrorHandler                                                                  'If an error occurs while the program is starting ignore error.
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &H96
        XKeysDataOut(2) = state
        XKeysDataOut(3) = &H0
        XKeysDataOut(4) = &H0
        XKeysDataOut(5) = &H0
        XKeysDataOut(6) = &H0
        XKeysDataOut(7) = &H0
        XKeysDataOut(8) = &H0
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    Public Sub XKeys_KeyRepeat_Start(ByVal key As Long)
        ' Arms the repeat timer for keys that auto-repeat. The key is stored and XKeysRepeatDelay
        ' raised, then the interval is chosen by key and, for some keys, by DM500ActiveScreen.
        ' Example: key 46 gets 200 on screen 6, 100 on screen 11, and 200 on any unlisted screen.
        ' Keys 54 and 56 on screens other than 11 and 13 keep the interval already set.
        On Error GoTo ErrorHandler
        If XKeysModel = 777 Then
            key = key + 8                                       'XKeys84 needs 8 more key as an offset for cursor keys.
        End If
        XKeysRepeatKey = key
        XKeysRepeatDelay = True
        Select Case key
            Case 46, 48                                 'Key Minus and Key Plus keys.
                Select Case DM500ActiveScreen
                    Case 3
                        MainForm.XKeysTimer.Interval = 400
                    Case 4
                        MainForm.XKeysTimer.Interval = 400
                    Case 5
                        MainForm.XKeysTimer.Interval = 400
                    Case 6
                        MainForm.XKeysTimer.Interval = 200
                    Case 11
                        MainForm.XKeysTimer.Interval = 100
                    Case 13
                        MainForm.XKeysTimer.Interval = 100
                    Case 22
                        MainForm.XKeysTimer.Interval = 100
                    Case Else
                        MainForm.XKeysTimer.Interval = 200
                End Select
                MainForm.XKeysTimer.Enabled = True
            Case 51, 52                                 'Volume Minus and Volume Plus keys.
                MainForm.XKeysTimer.Interval = 100
                MainForm.XKeysTimer.Enabled = True
            Case 54, 56                                 'Arrow Left and Arrow Right key.
                Select Case DM500ActiveScreen
                    Case 11
                        MainForm.XKeysTimer.Interval = 100
                    Case 13
                        MainForm.XKeysTimer.Interval = 100
                End Select
                MainForm.XKeysTimer.Enabled = True
            Case 57, 58                                 'Spool Backward and Spool Forward keys.
                MainForm.XKeysTimer.Interval = 100
                MainForm.XKeysTimer.Enabled = True
            Case Else
                ' A key that does not repeat disables the timer. Pressing such a key while a
                ' repeating key is still held therefore stops that repeat, and XKeysRepeatKey now
                ' holds the new key.
                MainForm.XKeysTimer.Enabled = False
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Clears the stored key and stops the timer. The key argument is not used, so releasing any
    ''' function key ends whatever repeat is running.
    ''' </summary>
    Public Sub XKeys_KeyRepeat_Stop(ByVal key As Long)
        On Error GoTo ErrorHandler
        XKeysRepeatKey = 0
        MainForm.XKeysTimer.Enabled = False

ErrorHandler:
    End Sub

'********************************************************************************************************************************************

'XKEYS 84 BARE BONES FUNCTION

' Chr(&H00)	    Pipe (always 0x00)
' Chr(&H00)	    Not used
' Chr(&H7A)	    Packet type 1
' Chr(&H00)	    Not used
' Chr(&H01)	    Not used
' Chr(&H00)	    Key 1	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 2	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 3	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 4	KEY_REL (when read) / LED (when written)
' Chr(&H00)	    Key 1	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 2	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Key 3	KEY_FUN (when read) / LED (when written)
' Chr(&H00)	    Shift Key
' Chr(&H00)	    Not used
' Chr(&H00)	    Key 1	KEY_REL2 (when read) 
' Chr(&H00)	    Key 2	KEY_REL2 (when read) 
' Chr(&H00)	    Key 3	KEY_REL2 (when read) 
' Chr(&H00)	    Key 4	KEY_REL2 (when read) 
' Chr(&H00)	    Not used (padding) 

    Public Sub XKeys_84_Init()
        ' Start-up for ID &H309: XKeys_84_Beep with state 0, then XKeys_84_Leds with &H4, both
        ' skipped if XKeysDeviceEnabled is still False.
        Call XKeys_84_Beep(&H0)
        Call XKeys_84_Leds(&H4)
    End Sub

    ''' <summary>
    ''' Sends &amp;H89 in both byte 1 and byte 2, the state in byte 7 and &amp;H12 in byte 8; bytes
    ''' after 8 are not reset and keep earlier content.
    ''' </summary>
    Public Sub XKeys_84_Beep(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub
        On Error GoTo ErrorHandler
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &H89
        XKeysDataOut(2) = &H89
        XKeysDataOut(3) = &H0
        XKeysDataOut(4) = &H0
        XKeysDataOut(5) = &H0
        XKeysDataOut(6) = &H0
        XKeysDataOut(7) = state
        XKeysDataOut(8) = &H12
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Same report as XKeys_128_Leds: &amp;H96, then the state byte, with bytes 3 to 8 zeroed.
    ''' </summary>
    Public Sub XKeys_84_Leds(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub
        On Error GoTo ErrorHandler
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &H96
        XKeysDataOut(2) = state
        XKeysDataOut(3) = &H0
        XKeysDataOut(4) = &H0
        XKeysDataOut(5) = &H0
        XKeysDataOut(6) = &H0
        XKeysDataOut(7) = &H0
        XKeysDataOut(8) = &H0
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    Public Sub XKeys_84_DetectPlayKeys()
        ' Same edge-detection scheme as the 128 play scan, for 28 keys read from the four
        ' consecutive bytes 4 to 7, bits 1 to 64. Key n comes from byte 4 + ((n-1) Mod 4) and bit
        ' 2^((n-1) \ 4). Example: for key 10, 9 Mod 4 = 1 gives byte 5, and 9 \ 4 = 2 gives bit
        ' value 4. Reports without &H7A in byte 3 are ignored.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(28) As Boolean

        For i = 1 To 28
            pkey_now(i) = False
        Next

        If XKeysDataIn(3) = &H7A Then
            If (XKeysDataIn(4) And 1) Then pkey_now(1) = True
            If (XKeysDataIn(5) And 1) Then pkey_now(2) = True
            If (XKeysDataIn(6) And 1) Then pkey_now(3) = True
            If (XKeysDataIn(7) And 1) Then pkey_now(4) = True
            If (XKeysDataIn(4) And 2) Then pkey_now(5) = True
            If (XKeysDataIn(5) And 2) Then pkey_now(6) = True
            If (XKeysDataIn(6) And 2) Then pkey_now(7) = True
            If (XKeysDataIn(7) And 2) Then pkey_now(8) = True
            If (XKeysDataIn(4) And 4) Then pkey_now(9) = True
            If (XKeysDataIn(5) And 4) Then pkey_now(10) = True
            If (XKeysDataIn(6) And 4) Then pkey_now(11) = True
            If (XKeysDataIn(7) And 4) Then pkey_now(12) = True
            If (XKeysDataIn(4) And 8) Then pkey_now(13) = True
            If (XKeysDataIn(5) And 8) Then pkey_now(14) = True
            If (XKeysDataIn(6) And 8) Then pkey_now(15) = True
            If (XKeysDataIn(7) And 8) Then pkey_now(16) = True
            If (XKeysDataIn(4) And 16) Then pkey_now(17) = True
            If (XKeysDataIn(5) And 16) Then pkey_now(18) = True
            If (XKeysDataIn(6) And 16) Then pkey_now(19) = True
            If (XKeysDataIn(7) And 16) Then pkey_now(20) = True
            If (XKeysDataIn(4) And 32) Then pkey_now(21) = True
            If (XKeysDataIn(5) And 32) Then pkey_now(22) = True
            If (XKeysDataIn(6) And 32) Then pkey_now(23) = True
            If (XKeysDataIn(7) And 32) Then pkey_now(24) = True
            If (XKeysDataIn(4) And 64) Then pkey_now(25) = True
            If (XKeysDataIn(5) And 64) Then pkey_now(26) = True
            If (XKeysDataIn(6) And 64) Then pkey_now(27) = True
            If (XKeysDataIn(7) And 64) Then pkey_now(28) = True
        Else
            Exit Sub
        End If

        ' Press and release edges go to XKeys_84_PlayKeys in ascending key order, with
        ' Play_Key_Pressed updated first, as in the 128 scan.
        For i = 1 To 28
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_84_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_84_PlayKeys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    Public Sub XKeys_84_DetectFunctionKeys()
        ' Decodes 56 function bits from bytes 8 to 15, bits 1 to 64. Key n comes from byte 8 +
        ' ((n-1) Mod 8) and bit 2^((n-1) \ 8). Example: for key 21, 20 Mod 8 = 4 gives byte 12,
        ' and 20 \ 8 = 2 gives bit value 4. Key 56 (byte 15, bit 64) is the shift key.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(56) As Boolean

        For i = 1 To 56
            pkey_now(i) = False
        Next

        If XKeysDataIn(3) = &H7A Then                                                   'Packet Type 1
            If (XKeysDataIn(8) And 1) Then pkey_now(1) = True
            If (XKeysDataIn(9) And 1) Then pkey_now(2) = True
            If (XKeysDataIn(10) And 1) Then pkey_now(3) = True
            If (XKeysDataIn(11) And 1) Then pkey_now(4) = True
            If (XKeysDataIn(12) And 1) Then pkey_now(5) = True
            If (XKeysDataIn(13) And 1) Then pkey_now(6) = True
            If (XKeysDataIn(14) And 1) Then pkey_now(7) = True
            If (XKeysDataIn(15) And 1) Then pkey_now(8) = True
            If (XKeysDataIn(8) And 2) Then pkey_now(9) = True
            If (XKeysDataIn(9) And 2) Then pkey_now(10) = True
            If (XKeysDataIn(10) And 2) Then pkey_now(11) = True
            If (XKeysDataIn(11) And 2) Then pkey_now(12) = True
            If (XKeysDataIn(12) And 2) Then pkey_now(13) = True
            If (XKeysDataIn(13) And 2) Then pkey_now(14) = True
            If (XKeysDataIn(14) And 2) Then pkey_now(15) = True
            If (XKeysDataIn(15) And 2) Then pkey_now(16) = True
            If (XKeysDataIn(8) And 4) Then pkey_now(17) = True
            If (XKeysDataIn(9) And 4) Then pkey_now(18) = True
            If (XKeysDataIn(10) And 4) Then pkey_now(19) = True
            If (XKeysDataIn(11) And 4) Then pkey_now(20) = True
            If (XKeysDataIn(12) And 4) Then pkey_now(21) = True
            If (XKeysDataIn(13) And 4) Then pkey_now(22) = True
            If (XKeysDataIn(14) And 4) Then pkey_now(23) = True
            If (XKeysDataIn(15) And 4) Then pkey_now(24) = True
            If (XKeysDataIn(8) And 8) Then pkey_now(25) = True
            If (XKeysDataIn(9) And 8) Then pkey_now(26) = True
            If (XKeysDataIn(10) And 8) Then pkey_now(27) = True
            If (XKeysDataIn(11) And 8) Then pkey_now(28) = True
            If (XKeysDataIn(12) And 8) Then pkey_now(29) = True
            If (XKeysDataIn(13) And 8) Then pkey_now(30) = True
            If (XKeysDataIn(14) And 8) Then pkey_now(31) = True
            If (XKeysDataIn(15) And 8) Then pkey_now(32) = True
            If (XKeysDataIn(8) And 16) Then pkey_now(33) = True
            If (XKeysDataIn(9) And 16) Then pkey_now(34) = True
            If (XKeysDataIn(10) And 16) Then pkey_now(35) = True
            If (XKeysDataIn(11) And 16) Then pkey_now(36) = True
            If (XKeysDataIn(12) And 16) Then pkey_now(37) = True
            If (XKeysDataIn(13) And 16) Then pkey_now(38) = True
            If (XKeysDataIn(14) And 16) Then pkey_now(39) = True
            If (XKeysDataIn(15) And 16) Then pkey_now(40) = True
            If (XKeysDataIn(8) And 32) Then pkey_now(41) = True
            If (XKeysDataIn(9) And 32) Then pkey_now(42) = True
            If (XKeysDataIn(10) And 32) Then pkey_now(43) = True
            If (XKeysDataIn(11) And 32) Then pkey_now(44) = True
            If (XKeysDataIn(12) And 32) Then pkey_now(45) = True
            If (XKeysDataIn(13) And 32) Then pkey_now(46) = True
            If (XKeysDataIn(14) And 32) Then pkey_now(47) = True
            If (XKeysDataIn(15) And 32) Then pkey_now(48) = True
            If (XKeysDataIn(8) And 64) Then pkey_now(49) = True
            If (XKeysDataIn(9) And 64) Then pkey_now(50) = True
            If (XKeysDataIn(10) And 64) Then pkey_now(51) = True
            If (XKeysDataIn(11) And 64) Then pkey_now(52) = True
            If (XKeysDataIn(12) And 64) Then pkey_now(53) = True
            If (XKeysDataIn(13) And 64) Then pkey_now(54) = True
            If (XKeysDataIn(14) And 64) Then pkey_now(55) = True
            If (XKeysDataIn(15) And 64) Then pkey_now(56) = True
        Else
            Exit Sub
        End If

        ' Shift is the last decoded bit and is copied before keys 1 to 55 are dispatched with the
        ' same press, repeat and release order as the 128 scan.
        Shift_Key_Pressed = pkey_now(56)

        For i = 1 To 55
            If pkey_now(i) And Function_Key_Pressed(i) = False Then
                Function_Key_Pressed(i) = True
                XKeys_84_FunctionKeysPressed(i)
                Call XKeys_KeyRepeat_Start(i)
            End If

            If pkey_now(i) = False And Function_Key_Pressed(i) Then
                Function_Key_Pressed(i) = False
                XKeys_84_FunctionKeysReleased(i)
                Call XKeys_KeyRepeat_Stop(i)
            End If

        Next

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Same routing as XKeys_128_PlayKeys, limited to keys 1 to 28, including the display refresh
    ''' on every edge.
    ''' </summary>
    Public Sub XKeys_84_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler

        If Shift_Key_Pressed = False Then
            Select Case key
                Case 1 To 28
                    Select Case state
                        Case Is = False
                            Call PlayButtonReleased(key)
                        Case Is = True
                            Call PlayButtonPressed(key)
                            If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                                Call SelectChannel(key)
                            End If
                    End Select
            End Select
        Else
            Call SelectChannel(key)
        End If


        If Preferences.chkDM500Enabled.Checked = True Then
            Select Case DM500ActiveScreen
                Case Is = 1
                    Call DM500_Draw_Soundlist_Conditional(key, True)                    'Only draw when value changed. Key set to true due to XKeys pressed.
                    Call DM500_Cursor_Mainscreen(key)
                    Call DM500_Draw_Cursor_Mainscreen()
                    Call DM500_Draw_PauseState()
                Case Is = 21                                                            'Channel Ones Menu
                    If DM500ActiveChannel <> key Then
                        Call DM500_Draw_ChannelOptionsAll(key, True)                    'This functions updates all options active and non active.
                    End If
                Case Is = 22                                                            'Channel Tens Menu
                    If DM500ActiveChannel <> key Then
                        Call DM500_Draw_ChannelOptionsAll2(key, False)
                    End If
            End Select
        End If
        
ErrorHandler:
    End Sub

    Public Sub XKeys_84_FunctionKeysPressed(ByVal key As Long)
        On Error GoTo ErrorHandler                                                                      'If an error occurs while the program is starting ignore error.
        ' Key k here runs the same action as key k + 8 in XKeys_128_FunctionKeysPressed; for
        ' example 43 and 51 both lower the volume. The screen-10 filter lists the same actions
        ' under the shifted numbers, and keys above channel 32 are blocked in the same way. The
        ' only difference in behavior is the spool step of 5 instead of 1000.
        If SelectedChannel > 32 Then Exit Sub
        If Preferences.chkDM500Enabled.Checked = True And DM500ActiveScreen = 10 Then
            Select Case key
                Case 43, 44, 47, 49 To 54
                Case Else
                    Exit Sub
            End Select
        End If
        Select Case key
            Case 1
                Call XKeys_128_Set_DM500_Display_Style(0)
            Case 2
                Call XKeys_128_Set_DM500_Display_Style(1)
            Case 3
                Call XKeys_128_Set_DM500_Display_Style(2)
            Case 4
                Call XKeys_128_Set_DM500_Display_Style(3)
            Case 5
                Call XKeys_128_Set_DM500_Display_Style(4)
            Case 6
                Call XKeys_128_Set_DM500_Display_Style(5)
            Case 7
                Call XKeys_128_Display_Page_Minus()
            Case 8
                Call XKeys_128_Display_Page_Plus()
            Case 9
            Case 10
            Case 11
            Case 12
            Case 13
            Case 14
            Case 15
                Call XKeys_128_Show_Progressbar()                                                                          'Show progressbar in column.
            Case 16
                Call XKeys_128_Display_Countdown()
            Case 17
                Call XKeys_128_Option_Restart()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Restart)
            Case 18
                Call XKeys_128_Option_Loop()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Loop)
            Case 19
                Call XKeys_128_Option_Pause()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Pause)
            Case 20
                Call XKeys_128_Option_PlayWhileHold()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Hold)
            Case 21
                Call XKeys_128_Option_JumpToNext()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Jump)
            Case 22
                Call XKeys_128_Option_Autostart()
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Auto)
            Case 23
                Call XKeys_128_Option_PlayGroup()
            Case 24
                Call XKeys_128_Option_StopGroup()
            Case 25
                Call XKeys_128_Select_Preset()
            Case 26
                Call XKeys_128_Add_Preset()
            Case 27
                Call XKeys_128_Load_Playlist()
            Case 28
                Call XKeys_128_Load_Sound()
            Case 29
                Call XKeys_128_Select_Sound()
            Case 30
                Call XKeys_128_Channel_Setup()
            Case 31
                Call XKeys_128_Log_Off()
            Case 32
                Call XKeys_128_Log_On()
            Case 33
                Call DM500_Draw_RenamePreset()
            Case 34
                Call XKeys_128_Remove_Preset()
            Case 35
                Call XKeys_128_Save_Playlist()
            Case 36
                Call XKeys_128_Remove_Sound()
            Case 37
                Call XKeys_128_Remove_All()
            Case 38
                Call XKeys_128_Key_Minus()
            Case 39
                Call XKeys_128_Arrow_Up()
            Case 40
                Call XKeys_128_Key_Plus()
            Case 41
                Call Previous_Preset()
            Case 42
                Call Next_Preset()
            Case 43
                Call XKeys_128_Volume_Minus()
            Case 44
                Call XKeys_128_Volume_Plus()
            Case 45
                Call XKeys_128_Stop_All()
            Case 46
                Call XKeys_128_Arrow_Left()
            Case 47
                Call DM500_Dispatch_EnterKey()
            Case 48
                Call XKeys_128_Arrow_Right()
            Case 49
                Call XKeys_128_Spool_Backward(5)
            Case 50
                Call XKeys_128_Spool_Forward(5)
            Case 51
                Call XKeys_128_Preview_Stop()
                Debug.Print("59 - Stop")
            Case 52
                Call XKeys_128_Preview_Pause()
                Debug.Print("60 - Pause")
            Case 53
                Call XKeys_128_Preview_Play()
                Debug.Print("61 - Play")
            Case 54
                Call DM500_Dispatch_CancelKey()
                Debug.Print("62 - Cance")
            Case 55
                Call XKeys_128_Arrow_Down()
                Debug.Print("63 - Down")
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Mirror of XKeys_128_FunctionKeysReleased, with keys 49, 50 and 53 in place of 57, 58 and 61
    ''' and the same Hold and Pause test on shifted release of the play key.
    ''' </summary>
    Public Sub XKeys_84_FunctionKeysReleased(ByVal key As Short)

        Select Case key
            Case 49

                Call XKeys_128_Spool_Stop()

            Case 50

                Call XKeys_128_Spool_Stop()

            Case 53

                If Shift_Key_Pressed = True Then

                    If Preset_TempBuffer.Hold(SelectedChannel) = True And Preset_TempBuffer.Pause(SelectedChannel) = False Then

                        Call StopSound_Chain(SelectedChannel, ClickFix)

                    End If

                    If Preset_TempBuffer.Hold(SelectedChannel) = True And Preset_TempBuffer.Pause(SelectedChannel) = True Then

                        Call PauseSound_Chain(SelectedChannel)

                    End If

                End If

        End Select
    End Sub

'**********************************************************************************************************************************************
'Pro Library
'*************************************************************************************************************************************

    Public Sub XKeys_Pro_DetectPlayKeys()
        ' Decodes 32 play keys from bytes 1 to 8 without any packet-type check; how bits map to
        ' key numbers depends on XKeysLayout. Example: bit 8 of byte 3 is key 6 under layout 0 and
        ' key 10 under layout 1. With any other layout no key is seen, so every recorded press
        ' produces a release on the next scan.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(32) As Boolean

        For i = 1 To 32
            pkey_now(i) = False
        Next

        ' In both layouts the first two columns come only from bytes 1, 3, 5 and 7 (bits 4 and 8),
        ' while bits 16, 32 and 64 are read from all of bytes 1 to 8, giving 8 + 24 = 32 keys.
        Select Case XKeysLayout
            Case 0
                If (XKeysDataIn(1) And 4) Then pkey_now(01) = True              'Row 1, Column 1.
                If (XKeysDataIn(3) And 4) Then pkey_now(02) = True              'Row 2, Column 1.
                If (XKeysDataIn(5) And 4) Then pkey_now(03) = True              'Row 3, Column 1.
                If (XKeysDataIn(7) And 4) Then pkey_now(04) = True              'Row 4, Column 1.
                If (XKeysDataIn(1) And 8) Then pkey_now(05) = True              'Row 1, Column 2.
                If (XKeysDataIn(3) And 8) Then pkey_now(06) = True              'Row 2, Column 2.
                If (XKeysDataIn(5) And 8) Then pkey_now(07) = True              'Row 3, Column 2.
                If (XKeysDataIn(7) And 8) Then pkey_now(08) = True              'Row 4, Column 2.
                If (XKeysDataIn(1) And 16) Then pkey_now(09) = True             'Row 1, Column 3.
                If (XKeysDataIn(2) And 16) Then pkey_now(10) = True             'Row 2, Column 3.
                If (XKeysDataIn(3) And 16) Then pkey_now(11) = True             'Row 3, Column 3.
                If (XKeysDataIn(4) And 16) Then pkey_now(12) = True             'Row 4, Column 3.
                If (XKeysDataIn(5) And 16) Then pkey_now(13) = True             'Row 5, Column 3.
                If (XKeysDataIn(6) And 16) Then pkey_now(14) = True             'Row 6, Column 3.
                If (XKeysDataIn(7) And 16) Then pkey_now(15) = True             'Row 7, Column 3.
                If (XKeysDataIn(8) And 16) Then pkey_now(16) = True             'Row 8, Column 3.
                If (XKeysDataIn(1) And 32) Then pkey_now(17) = True             'Row 1, Column 4.
                If (XKeysDataIn(2) And 32) Then pkey_now(18) = True             'Row 2, Column 4.
                If (XKeysDataIn(3) And 32) Then pkey_now(19) = True             'Row 3, Column 4.
                If (XKeysDataIn(4) And 32) Then pkey_now(20) = True             'Row 4, Column 4.
                If (XKeysDataIn(5) And 32) Then pkey_now(21) = True             'Row 5, Column 4.
                If (XKeysDataIn(6) And 32) Then pkey_now(22) = True             'Row 6, Column 4.
                If (XKeysDataIn(7) And 32) Then pkey_now(23) = True             'Row 7, Column 4.
                If (XKeysDataIn(8) And 32) Then pkey_now(24) = True             'Row 8, Column 4.
                If (XKeysDataIn(1) And 64) Then pkey_now(25) = True             'Row 1, Column 5.
                If (XKeysDataIn(2) And 64) Then pkey_now(26) = True             'Row 2, Column 5.
                If (XKeysDataIn(3) And 64) Then pkey_now(27) = True             'Row 3, Column 5.
                If (XKeysDataIn(4) And 64) Then pkey_now(28) = True             'Row 4, Column 5.
                If (XKeysDataIn(5) And 64) Then pkey_now(29) = True             'Row 5, Column 5.
                If (XKeysDataIn(6) And 64) Then pkey_now(30) = True             'Row 6, Column 5.
                If (XKeysDataIn(7) And 64) Then pkey_now(31) = True             'Row 7, Column 5.
                If (XKeysDataIn(8) And 64) Then pkey_now(32) = True             'Row 8, Column 5.
            Case 1
                If (XKeysDataIn(1) And 4) Then pkey_now(01) = True              'Row 1, Column 1.
                If (XKeysDataIn(3) And 4) Then pkey_now(09) = True              'Row 1, Column 2.
                If (XKeysDataIn(5) And 4) Then pkey_now(17) = True              'Row 1, Column 3.
                If (XKeysDataIn(7) And 4) Then pkey_now(25) = True              'Row 1, Column 4.
                If (XKeysDataIn(1) And 8) Then pkey_now(02) = True              'Row 2, Column 1.
                If (XKeysDataIn(3) And 8) Then pkey_now(10) = True              'Row 2, Column 2.
                If (XKeysDataIn(5) And 8) Then pkey_now(18) = True              'Row 2, Column 3.
                If (XKeysDataIn(7) And 8) Then pkey_now(26) = True              'Row 2, Column 4.
                If (XKeysDataIn(1) And 16) Then pkey_now(3) = True             'Row 3, Column 1.
                If (XKeysDataIn(2) And 16) Then pkey_now(4) = True             'Row 4, Column 1.
                If (XKeysDataIn(3) And 16) Then pkey_now(11) = True             'Row 3, Column 2.
                If (XKeysDataIn(4) And 16) Then pkey_now(12) = True             'Row 4, Column 2.
                If (XKeysDataIn(5) And 16) Then pkey_now(19) = True             'Row 3, Column 3.
                If (XKeysDataIn(6) And 16) Then pkey_now(20) = True             'Row 4, Column 3.
                If (XKeysDataIn(7) And 16) Then pkey_now(27) = True             'Row 3, Column 4.
                If (XKeysDataIn(8) And 16) Then pkey_now(28) = True             'Row 4, Column 4.
                If (XKeysDataIn(1) And 32) Then pkey_now(05) = True             'Row 5, Column 1.
                If (XKeysDataIn(2) And 32) Then pkey_now(06) = True             'Row 6, Column 1.
                If (XKeysDataIn(3) And 32) Then pkey_now(13) = True             'Row 5, Column 2.
                If (XKeysDataIn(4) And 32) Then pkey_now(14) = True             'Row 6, Column 2.
                If (XKeysDataIn(5) And 32) Then pkey_now(21) = True             'Row 5, Column 3.
                If (XKeysDataIn(6) And 32) Then pkey_now(22) = True             'Row 6, Column 3.
                If (XKeysDataIn(7) And 32) Then pkey_now(29) = True             'Row 5, Column 4.
                If (XKeysDataIn(8) And 32) Then pkey_now(30) = True             'Row 6, Column 4.
                If (XKeysDataIn(1) And 64) Then pkey_now(07) = True             'Row 7, Column 1.
                If (XKeysDataIn(2) And 64) Then pkey_now(08) = True             'Row 8, Column 1.
                If (XKeysDataIn(3) And 64) Then pkey_now(15) = True             'Row 7, Column 2.
                If (XKeysDataIn(4) And 64) Then pkey_now(16) = True             'Row 8, Column 2.
                If (XKeysDataIn(5) And 64) Then pkey_now(23) = True             'Row 7, Column 3.
                If (XKeysDataIn(6) And 64) Then pkey_now(24) = True             'Row 8, Column 3.
                If (XKeysDataIn(7) And 64) Then pkey_now(31) = True             'Row 7, Column 4.
                If (XKeysDataIn(8) And 64) Then pkey_now(32) = True             'Row 8, Column 4.
        End Select

        ' Edge handling is the same whichever layout mapped the bits, because the comparison works
        ' only on key numbers.
        For i = 1 To 32
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_Pro_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_Pro_PlayKeys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    ''' <summary>
    ''' A press either selects the channel, while Select_Channel_Pressed is held, or plays it and
    ''' may also select it. A release always calls PlayButtonReleased, even when the matching press
    ''' only selected, and shift is not consulted.
    ''' </summary>
    Public Sub XKeys_Pro_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler
        Select Case key
            Case 1 To 32
                Select Case state
                    Case Is = False
                        Call PlayButtonReleased(key)
                    Case Is = True
                        If Select_Channel_Pressed = True Then
                            Call SelectChannel(key)
                        Else
                            Call PlayButtonPressed(key)
                            If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                                Call SelectChannel(key)
                            End If
                        End If
                End Select
        End Select
ErrorHandler:
    End Sub

    Public Sub XKeys_Pro_DetectFunctionKeys()
        ' Reads 18 function keys from the two lowest bits of bytes 1 to 9. Keys 1 to 9 use bit 1
        ' of bytes 1 to 9, and keys 10 to 18 use bit 2 of the same bytes, so key 12 is byte 3, bit
        ' 2. Unlike the 128 and 84 scans there is no packet check, no shift bit and no repeat
        ' timer.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(18) As Boolean

        For i = 1 To 18
            pkey_now(i) = False
        Next

        If (XKeysDataIn(1) And 1) Then pkey_now(1) = True
        If (XKeysDataIn(2) And 1) Then pkey_now(2) = True
        If (XKeysDataIn(3) And 1) Then pkey_now(3) = True
        If (XKeysDataIn(4) And 1) Then pkey_now(4) = True
        If (XKeysDataIn(5) And 1) Then pkey_now(5) = True
        If (XKeysDataIn(6) And 1) Then pkey_now(6) = True
        If (XKeysDataIn(7) And 1) Then pkey_now(7) = True
        If (XKeysDataIn(8) And 1) Then pkey_now(8) = True
        If (XKeysDataIn(9) And 1) Then pkey_now(9) = True
        If (XKeysDataIn(1) And 2) Then pkey_now(10) = True
        If (XKeysDataIn(2) And 2) Then pkey_now(11) = True
        If (XKeysDataIn(3) And 2) Then pkey_now(12) = True
        If (XKeysDataIn(4) And 2) Then pkey_now(13) = True
        If (XKeysDataIn(5) And 2) Then pkey_now(14) = True
        If (XKeysDataIn(6) And 2) Then pkey_now(15) = True
        If (XKeysDataIn(7) And 2) Then pkey_now(16) = True
        If (XKeysDataIn(8) And 2) Then pkey_now(17) = True
        If (XKeysDataIn(9) And 2) Then pkey_now(18) = True

        ' Function_Key_Pressed indices 1 to 18 hold the edge memory, so each press and each
        ' release calls its dispatcher exactly once.
        For i = 1 To 18
            If pkey_now(i) And Function_Key_Pressed(i) = False Then
                Function_Key_Pressed(i) = True
                XKeys_Pro_FunctionKeysPressed(i)
            End If

            If pkey_now(i) = False And Function_Key_Pressed(i) Then
                Function_Key_Pressed(i) = False
                XKeys_Pro_FunctionKeysReleased(i)
            End If

        Next

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Function-key actions for IDs &amp;H291 and &amp;H2A7; XKeys_XK80_DetectFunctionKeys also
    ''' calls it with 12 and 14. Keys 2 and 11 step the selected channel, wrapping between 1 and 64.
    ''' A SelectedChannel outside 1 to 64 matches neither branch and is left as it is, though the
    ''' display redraw still runs.
    ''' </summary>
    Public Sub XKeys_Pro_FunctionKeysPressed(ByVal key As Short)
        On Error GoTo ErrorHandler
        Select Case key

            Case 1                              'PresetMinus
                Call Previous_Preset()
            Case 10                             'PresetPlus
                Call Next_Preset()
            Case 2                              'ChannelMinus
                If SelectedChannel > 1 Then
                    Call SelectChannel(SelectedChannel - 1)
                ElseIf SelectedChannel = 1 Then
                    Call SelectChannel(64)
                End If
                If Preferences.chkDM500Enabled.Checked = True Then
                    Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                End If
            Case 11                             'ChannelPlus
                If SelectedChannel < 64 Then
                    Call SelectChannel(SelectedChannel + 1)
                ElseIf SelectedChannel = 64 Then
                    Call SelectChannel(1)
                End If
                If Preferences.chkDM500Enabled.Checked = True Then
                    Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                End If
            ' Each option key reads the channel's flag from Preset_TempBuffer and passes its
            ' inverse to three setters in the same order, then scrolls the grid cell into view.
            ' With the display enabled, screen 21 redraws only that option (indices 1 to 5 and 7
            ' are used), and any other screen redraws all options.
            Case 3                              'Restart                                                 
                If Preset_TempBuffer.Restart(SelectedChannel) = True Then
                    Call SetRestart(SelectedChannel, False)
                    Call Set_Restart(SelectedChannel, False)
                    Call T3_Set_Restart(SelectedChannel, False)
                Else
                    Call SetRestart(SelectedChannel, True)
                    Call Set_Restart(SelectedChannel, True)
                    Call T3_Set_Restart(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Restart)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 1)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 4                              'Loop
                If Preset_TempBuffer.Looped(SelectedChannel) = True Then
                    Call SetLoop(SelectedChannel, False)
                    Call Set_Loop(SelectedChannel, False)
                    Call T3_Set_Loop(SelectedChannel, False)
                Else
                    Call SetLoop(SelectedChannel, True)
                    Call Set_Loop(SelectedChannel, True)
                    Call T3_Set_Loop(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Loop)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 2)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 5                              'Pause
                If Preset_TempBuffer.Pause(SelectedChannel) = True Then
                    Call SetPause(SelectedChannel, False)
                    Call Set_Pause(SelectedChannel, False)
                    Call T3_Set_Pause(SelectedChannel, False)
                Else
                    Call SetPause(SelectedChannel, True)
                    Call Set_Pause(SelectedChannel, True)
                    Call T3_Set_Pause(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Pause)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 3)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 6                              'Hold
                If Preset_TempBuffer.Hold(SelectedChannel) = True Then
                    Call SetHold(SelectedChannel, False)
                    Call Set_Hold(SelectedChannel, False)
                    Call T3_Set_Hold(SelectedChannel, False)
                Else
                    Call SetHold(SelectedChannel, True)
                    Call Set_Hold(SelectedChannel, True)
                    Call T3_Set_Hold(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Hold)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 4)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 7                              'Jump
                If Preset_TempBuffer.Jump(SelectedChannel) = True Then
                    Call SetJump(SelectedChannel, False)
                    Call Set_Jump(SelectedChannel, False)
                    Call T3_Set_Jump(SelectedChannel, False)
                Else
                    Call SetJump(SelectedChannel, True)
                    Call Set_Jump(SelectedChannel, True)
                    Call T3_Set_Jump(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Jump)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 5)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 8                              'Auto
                If Preset_TempBuffer.Auto(SelectedChannel) = True Then
                    Call SetAuto(SelectedChannel, False)
                    Call Set_Auto(SelectedChannel, False)
                    Call T3_Set_Autostart(SelectedChannel, False)
                Else
                    Call SetAuto(SelectedChannel, True)
                    Call Set_Auto(SelectedChannel, True)
                    Call T3_Set_Autostart(SelectedChannel, True)
                End If
                MainForm.SfGrid.ScrollCellInView(SelectedChannel, SfG_Auto)
                If Preferences.chkDM500Enabled.Checked = True Then
                    If DM500ActiveScreen = 21 Then
                        Call DM500_Draw_ChannelOption(SelectedChannel, 7)
                    Else
                        Call DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
                    End If
                End If
            Case 9                              'StopAll
                ' PanicStop receives 0 and 64 here, while the XK80 stop key passes 1 and 64.
                Call PanicStop(0, 64)
            Case 12                              'XKeys Button 1
                ' The preview of the selected channel's sound plays on channel 0, and a loaded
                ' file of "-" ends the handler at once. A paused preview is resumed; a preview
                ' that is not playing is started, and the preview window is titled by UILanguage,
                ' shown and set to play. The two checks are independent and run in this order.
                If Preset_TempBuffer.LoadedSoundFile(SelectedChannel) = "-" Then Exit Sub

                If ADJS_ChannelIsPaused(0) = True Then
                    Call PlaySound_Chain(0)
                    PreviewControl.tmrPlaybackPosition.Enabled = True                                               'Start playback position update when playing audio for the first time.
                    PreviewControl.rbtnPlay.Checked = True
                End If

                If ADJS_ChannelIsPlaying(0) = False Then
                    Call Preview_Play(Preset_TempBuffer.LoadedSoundFile(SelectedChannel))
                    If UILanguage = "english" Then
                        PreviewControl.Text = "Preview Channel " & SelectedChannel.ToString                                         'Change text in preview window.
                    Else
                        PreviewControl.Text = "Vorhören Kanal " & SelectedChannel.ToString                                         'Change text in preview window.
                    End If
                    PreviewControl.Show()
                    PreviewControl.lblPreviewSoundname.Text = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(SelectedChannel), False)         'Update sound name in preview control window.
                    PreviewControl.rbtnPlay.Checked = True
                    PreviewControl.tmrPlaybackPosition.Enabled = True                                               'Start playback position update when playing audio for the first time.
                End If
            Case 13                              'XKeys Button 2
                PreviewControl.tmrPlaybackPosition.Enabled = False                                              'Stop update of playback position when pausing audio.
                Call Preview_Pause()
                PreviewControl.rbtnPause.Checked = True
            Case 14                                'XKeys Button 3
                Call Preview_Stop()
                ' Stopping also closes the preview window, whereas the pause key above leaves it
                ' open.
                PreviewControl.Close()
            Case 15                              'XKeys Button 4
                ' Spooling starts on press and only stops when XKeys_Pro_FunctionKeysReleased
                ' handles the release of key 15 or 16 and calls SpoolStop.
                Call SpoolRewind(0)
                PreviewControl.btnRewind.Select()
            Case 16                              'XKeys Button 5
                Call SpoolForward(0)
                PreviewControl.btnForward.Select()
            Case 17                                'Select Channel (Shift)
                ' Held flag read by XKeys_Pro_PlayKeys; cleared again when key 17 is released.
                Select_Channel_Pressed = True
            Case 18                              'Enter
        End Select
    ErrorHandler:
    End Sub

    ''' <summary>
    ''' Only keys 15, 16 and 17 have release actions. Spooling stops and focus leaves the preview
    ''' control, or the select-channel flag is cleared; all other cases are empty.
    ''' </summary>
    Public Sub XKeys_Pro_FunctionKeysReleased(ByVal key As Short)
        On Error GoTo ErrorHandler
        Select Case key
            Case 1                              'PresetMinus
            Case 10                             'PresetPlus
            Case 2                              'ChannelMinus
            Case 11                             'ChannelPlus
            Case 3                              'Restart                                                 
            Case 4                              'Loop
            Case 5                              'Pause
            Case 6                              'Hold
            Case 7                              'Jump
            Case 8                              'Auto
            Case 9                              'StopAll
            Case 12                              'XKeys Button 1                                    'Start Sound
            Case 13                              'XKeys Button 2
            Case 14                                'XKeys Button 3
            Case 15                              'XKeys Button 4
                Call SpoolStop()
                PreviewControl.PreviewControlRemoveFocus()
            Case 16                              'XKeys Button 5
                Call SpoolStop()
                PreviewControl.PreviewControlRemoveFocus()
            Case 17                                'Select Channel (Shift)
                Select_Channel_Pressed = False
            Case 18                              'Enter
        End Select
    ErrorHandler:
    End Sub

    Public Sub XKeys_Pro_Init()
        ' Sends LED state 128, waits 250, then sends 64; XKeys_Stick_Init uses the same sequence.
        Call XKeys_Pro_Leds(128)
        Call Wait(250)
        Call XKeys_Pro_Leds(64)
    End Sub

    ''' <summary>
    ''' Builds the LED report in one of two forms chosen by XKeysModel. For &amp;H291, eight zero
    ''' bytes are followed by the state at index 8. For &amp;H2A7, the bytes &amp;H2 and &amp;HBA
    ''' are followed by zeros and the state at index 7. Bytes beyond index 8 are not reset.
    ''' </summary>
    Public Sub XKeys_Pro_Leds(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub                                 'Use actions based on XKeys layout.
        On Error GoTo ErrorHandler                                                                  'If an error occurs while the program is starting ignore error.
        Dim result As Integer

        Select Case XKeysModel
            Case Is = &H291                                                                         'This is X-Keys Professional (FC72).
                XKeysDataOut(0) = &H0
                XKeysDataOut(1) = &H0
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                XKeysDataOut(5) = &H0
                XKeysDataOut(6) = &H0
                XKeysDataOut(7) = &H0
                XKeysDataOut(8) = state
            Case Is = &H2A7                                                                         'This is X-keys Professional (EN-1, CH-1, CH-4 CH-7).
                XKeysDataOut(0) = &H2
                XKeysDataOut(1) = &HBA
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                XKeysDataOut(5) = &H0
                XKeysDataOut(6) = &H0
                XKeysDataOut(7) = state
        End Select
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
ErrorHandler:
    End Sub
'**********************************************************************************************************************************************
'Stick Library
'*************************************************************************************************************************************

    Public Sub XKeys_Stick_DetectKeys()
        ' Decodes 16 keys from bytes 1 to 4, bits 1 to 8. Key n comes from byte 1 + ((n-1) Mod 4)
        ' and bit 2^((n-1) \ 4), so key 7 is byte 3, bit 2. Edges are found against
        ' Play_Key_Pressed, the same array the other models' play scans use.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(16) As Boolean

        For i = 1 To 16
            pkey_now(i) = False
        Next

        If (XKeysDataIn(1) And 1) Then pkey_now(1) = True               'Row 1 (left button)(play1-play14).
        If (XKeysDataIn(2) And 1) Then pkey_now(2) = True               'Row 2 (left button)(play1-play14).
        If (XKeysDataIn(3) And 1) Then pkey_now(3) = True               'Row 3 (left button)(play1-play14).
        If (XKeysDataIn(4) And 1) Then pkey_now(4) = True               'Row 4 (left button)(play1-play14).
        If (XKeysDataIn(1) And 2) Then pkey_now(5) = True               'Row 1 (right button)(play1-play14).
        If (XKeysDataIn(2) And 2) Then pkey_now(6) = True               'Row 2 (right button)(play1-play14).
        If (XKeysDataIn(3) And 2) Then pkey_now(7) = True               'Row 3 (right button)(play1-play14).
        If (XKeysDataIn(4) And 2) Then pkey_now(8) = True               'Row 4 (right button)(play1-play14).
        If (XKeysDataIn(1) And 4) Then pkey_now(9) = True               'Row 1 (up button)(timer1-timer4)
        If (XKeysDataIn(2) And 4) Then pkey_now(10) = True              'Row 2 (up button)(timer1-timer4)
        If (XKeysDataIn(3) And 4) Then pkey_now(11) = True              'Row 3 (up button)(timer1-timer4)
        If (XKeysDataIn(4) And 4) Then pkey_now(12) = True              'Row 4 (up button)(timer1-timer4)
        If (XKeysDataIn(1) And 8) Then pkey_now(13) = True              'Row 1 (down button)(timer1-timer4)
        If (XKeysDataIn(2) And 8) Then pkey_now(14) = True              'Row 2 (down button)(timer1-timer4)
        If (XKeysDataIn(3) And 8) Then pkey_now(15) = True              'Row 3 (down button)(timer1-timer4)
        If (XKeysDataIn(4) And 8) Then pkey_now(16) = True              'Row 4 (down button)(timer1-timer4)

        ' Indices 15 and 16 in Play_Key_Pressed serve the preset keys here, not channels.
        For i = 1 To 16
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_Stick_Keys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_Stick_Keys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Keys 1 to 14 play channels 1 to 14, with the optional selection on press. Keys 15 and 16
    ''' step the preset on press and ignore the release. Shift and Select_Channel_Pressed play no
    ''' part here.
    ''' </summary>
    Public Sub XKeys_Stick_Keys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler
        Select Case key
            Case 1 To 14
                Select Case state
                    Case Is = False
                        Call PlayButtonReleased(key)
                    Case Is = True
                        Call PlayButtonPressed(key)
                        If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                            Call SelectChannel(key)
                        End If
                End Select
            Case 15
                If state = True Then Call Previous_Preset()                         'Preset Minus key.
            Case 16
                If state = True Then Call Next_Preset()                             'Preset Plus key.
        End Select
ErrorHandler:
    End Sub

    Public Sub XKeys_Stick_Init()
        ' Clears both group masks before the LED start sequence, so the next grouped update starts
        ' from empty masks. The backlights then follow chkXKeysBacklight.
        XKeysStickLedsA = 0
        XKeysStickLedsB = 0
        Call XKeys_Stick_Leds(128)
        Call Wait(250)
        Call XKeys_Stick_Leds(64)

        If Preferences.chkXKeysBacklight.Checked = True Then
            Call XKeys_Stick_Backlights(1)
        Else
            Call XKeys_Stick_Backlights(0)
        End If

    End Sub

    ''' <summary>
    ''' Two report forms, as in XKeys_Pro_Leds. &amp;H271 places the state at index 8 after zeros;
    ''' &amp;H2B5 sends &amp;H2 and &amp;HBA, then zeros and the state at index 7.
    ''' </summary>
    Public Sub XKeys_Stick_Leds(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub
        On Error GoTo ErrorHandler                                                                  'If an error occurs while the program is starting ignore error.
        Dim result As Integer

        Select Case XKeysModel
            Case Is = &H271                                                                         'This is the X-Keys stick.
                XKeysDataOut(0) = &H0
                XKeysDataOut(1) = &H0
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                XKeysDataOut(5) = &H0
                XKeysDataOut(6) = &H0
                XKeysDataOut(7) = &H0
                XKeysDataOut(8) = state
            Case Is = &H2B5                                                                         'This is the X-Keys stick (New version).
                XKeysDataOut(0) = &H2
                XKeysDataOut(1) = &HBA
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                XKeysDataOut(5) = &H0
                XKeysDataOut(6) = &H0
                XKeysDataOut(7) = state
        End Select
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Returns early for any ID other than the two stick IDs. Any nonzero state counts as on and
    ''' writes &amp;HFF to two bytes: indices 5 and 6 for &amp;H271, or 6 and 7 after the &amp;H2,
    ''' &amp;HBB header for &amp;H2B5. State 0 writes zeros there.
    ''' </summary>
    Public Sub XKeys_Stick_Backlights(ByVal state As Byte)
        If XKeysDeviceEnabled = False Then Exit Sub
        If XKeysModel <> &H271 And XKeysModel <> &H2B5 Then Exit Sub
        On Error GoTo ErrorHandler                                                                  'If an error occurs while the program is starting ignore error.
        Dim result As Integer

        Select Case XKeysModel
            Case Is = &H271                                                                         'This is the X-Keys stick.
                XKeysDataOut(0) = &H0
                XKeysDataOut(1) = &H0
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                If state = 0 Then
                    XKeysDataOut(5) = &H0                                                           'Backlights on grouped function buttons off.
                    XKeysDataOut(6) = &H0                                                           'Backlights on grouped function buttons off.
                Else
                    XKeysDataOut(5) = &HFF                                                          'Backlights on grouped function buttons on.
                    XKeysDataOut(6) = &HFF                                                          'Backlights on grouped function buttons on.
                End If
                XKeysDataOut(7) = &H0
                XKeysDataOut(8) = &H40
            Case Is = &H2B5                                                                         'This is the X-Keys stick (New version).
                XKeysDataOut(0) = &H2
                XKeysDataOut(1) = &HBB
                XKeysDataOut(2) = &H0
                XKeysDataOut(3) = &H0
                XKeysDataOut(4) = &H0
                XKeysDataOut(5) = &H0
                If state = 0 Then
                    XKeysDataOut(6) = &H0                                                           'Backlights on grouped function buttons off.
                    XKeysDataOut(7) = &H0                                                           'Backlights on grouped function buttons off.
                Else
                    XKeysDataOut(6) = &HFF                                                          'Backlights on grouped function buttons on.
                    XKeysDataOut(7) = &HFF                                                          'Backlights on grouped function buttons on.
                End If
        End Select
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Collects playing channels into the two masks, one call per channel, and sends them when
    ''' called with channel 64. Channels 1 to 8 add bit values 1 to 128 to A, channels 9 to 14 add 1
    ''' to 32 to B, and 15 to 63 are ignored. Example: channels 1, 3 and 10 playing give A = 1 + 4 =
    ''' 5 and B = 2. A channel passed twice before the flush adds its value twice.
    ''' </summary>
    Public Sub XKeys_Stick_MakeLedGroup(ByVal channel As Short)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Select Case channel
            Case 1
                If ADJS_ChannelIsPlaying(1) = True Then XKeysStickLedsA = XKeysStickLedsA + 1
            Case 2
                If ADJS_ChannelIsPlaying(2) = True Then XKeysStickLedsA = XKeysStickLedsA + 2
            Case 3
                If ADJS_ChannelIsPlaying(3) = True Then XKeysStickLedsA = XKeysStickLedsA + 4
            Case 4
                If ADJS_ChannelIsPlaying(4) = True Then XKeysStickLedsA = XKeysStickLedsA + 8
            Case 5
                If ADJS_ChannelIsPlaying(5) = True Then XKeysStickLedsA = XKeysStickLedsA + 16
            Case 6
                If ADJS_ChannelIsPlaying(6) = True Then XKeysStickLedsA = XKeysStickLedsA + 32
            Case 7
                If ADJS_ChannelIsPlaying(7) = True Then XKeysStickLedsA = XKeysStickLedsA + 64
            Case 8
                If ADJS_ChannelIsPlaying(8) = True Then XKeysStickLedsA = XKeysStickLedsA + 128
            Case 9
                If ADJS_ChannelIsPlaying(9) = True Then XKeysStickLedsB = XKeysStickLedsB + 1
            Case 10
                If ADJS_ChannelIsPlaying(10) = True Then XKeysStickLedsB = XKeysStickLedsB + 2
            Case 11
                If ADJS_ChannelIsPlaying(11) = True Then XKeysStickLedsB = XKeysStickLedsB + 4
            Case 12
                If ADJS_ChannelIsPlaying(12) = True Then XKeysStickLedsB = XKeysStickLedsB + 8
            Case 13
                If ADJS_ChannelIsPlaying(13) = True Then XKeysStickLedsB = XKeysStickLedsB + 16
            Case 14
                If ADJS_ChannelIsPlaying(14) = True Then XKeysStickLedsB = XKeysStickLedsB + 32
            ' The flush sends the masks when ButtonColorState is True and the fixed pattern
            ' otherwise, then clears both masks for the next round of calls.
            Case 64
                If ButtonColorState = True Then
                    Call XKeys_Stick_ButtonLedsGrouped(1)
                Else
                    Call XKeys_Stick_ButtonLedsGrouped(0)
                End If
                XKeysStickLedsA = 0
                XKeysStickLedsB = 0
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' For state 1 the masks go out with B raised by 64 + 128 = 192, so B = 2 becomes 194. B stays
    ''' at or below 1 + 2 + ... + 32 = 63 when each channel is added once, so the sum fits a byte.
    ''' Any other state sends &amp;HC0 (also 192) with A at 0, the same as two empty masks.
    ''' &amp;H271 puts A at index 4 and B at index 5; &amp;H2B5 reverses them to 7 and 6 behind the
    ''' &amp;H2, &amp;HBB header.
    ''' </summary>
    Public Sub XKeys_Stick_ButtonLedsGrouped(ByVal state As Long)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        Select Case XKeysModel
            Case Is = &H271                                                                         'This is the X-Keys stick.
                If state = 1 Then
                    XKeysDataOut(0) = &H0
                    XKeysDataOut(1) = &H0
                    XKeysDataOut(2) = &H0
                    XKeysDataOut(3) = &H0
                    XKeysDataOut(4) = XKeysStickLedsA
                    XKeysDataOut(5) = XKeysStickLedsB + 64 + 128
                    XKeysDataOut(6) = &H0
                    XKeysDataOut(7) = &H60
                    result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
                Else
                    XKeysDataOut(0) = &H0
                    XKeysDataOut(1) = &H0
                    XKeysDataOut(2) = &H0
                    XKeysDataOut(3) = &H0
                    XKeysDataOut(4) = &H0
                    XKeysDataOut(5) = &HC0
                    XKeysDataOut(6) = &H0
                    XKeysDataOut(7) = &H60
                    result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
                End If
            Case Is = &H2B5                                                                         'This is the X-Keys stick (New version).
                If state = 1 Then
                    XKeysDataOut(0) = &H2
                    XKeysDataOut(1) = &HBB
                    XKeysDataOut(2) = &H0
                    XKeysDataOut(3) = &H0
                    XKeysDataOut(4) = &H0
                    XKeysDataOut(5) = &H60
                    XKeysDataOut(6) = XKeysStickLedsB + 64 + 128
                    XKeysDataOut(7) = XKeysStickLedsA
                    result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
                Else
                    XKeysDataOut(0) = &H2
                    XKeysDataOut(1) = &HBB
                    XKeysDataOut(2) = &H0
                    XKeysDataOut(3) = &H0
                    XKeysDataOut(4) = &H0
                    XKeysDataOut(5) = &H60
                    XKeysDataOut(6) = &HC0
                    XKeysDataOut(7) = &H0
                    result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)
                End If
        End Select
ErrorHandler:
    End Sub

'*************************************************************************************************************************************
'XK-24 LIBRARY
'*************************************************************************************************************************************

    Public Sub XKeys_XK24_Init()                                                                                'Init X-Keys XK-24 remote.
        ' Start-up for ID &H403. The chosen color layer is set to 63 and the other to 0, following
        ' the color radio buttons, and both are set to 0 when chkXKeysBacklight is off. Then come
        ' LED mode &H40, the slider intensity and flash frequency 32. With the checkbox on but
        ' neither radio button checked, no backlight report is sent.
        If Preferences.chkXKeysBacklight.Checked = True Then
            If Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK24_Backlight(63, 0)
                Call XKeys_XK24_Backlight(0, 1)
            End If
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK24_Backlight(0, 0)
                Call XKeys_XK24_Backlight(63, 1)
            End If
        Else
            Call XKeys_XK24_Backlight(0, 0)
            Call XKeys_XK24_Backlight(0, 1)
        End If
        Call XKeys_XK24_Leds(&H40)              'Builtin flashing only
        ' Intensity and flash frequency are sent after the LED mode, each as a separate report.
        Call XKeys_XK24_Set_Backlight_Intensity()
        Call XKeys_XK24_Set_Flash_Frequency(32)
    End Sub

    Public Sub XKeys_XK24_B_Init()                                                                              'Init X-Keys XK-24 remote.
        ' Same sequence as XKeys_XK24_Init, used for ID &H405.
        If Preferences.chkXKeysBacklight.Checked = True Then
            If Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK24_Backlight(63, 0)
                Call XKeys_XK24_Backlight(0, 1)
            End If
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK24_Backlight(0, 0)
                Call XKeys_XK24_Backlight(63, 1)
            End If
        Else
            Call XKeys_XK24_Backlight(0, 0)
            Call XKeys_XK24_Backlight(0, 1)
        End If
        Call XKeys_XK24_Leds(&H40)              'Builtin flashing only
        Call XKeys_XK24_Set_Backlight_Intensity()
        Call XKeys_XK24_Set_Flash_Frequency(32)
    End Sub

    ''' <summary>
    ''' Sends &amp;HB6 with the color layer in byte 2 and the level in byte 3, then zeros through
    ''' index 35. The XK24 callers pass layers 0 and 1 and levels 0 and 63.
    ''' </summary>
    Public Sub XKeys_XK24_Backlight(ByVal state As Byte, ByVal color As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB6
        XKeysDataOut(2) = color
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Command &amp;HBA with the mode in byte 2 and zeros after it; the Init routines send &amp;H40
    ''' and DisconnectXKeys sends 0.
    ''' </summary>
    Public Sub XKeys_XK24_Leds(ByVal state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HBA
        XKeysDataOut(2) = state
        For i As Integer = 3 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Sets the backlight of one key. The channel, from 1 to 24 with others ignored, picks its byte
    ''' from the fixed list through Choose, which counts from 1. &amp;H20 is added when the second
    ''' flash color is selected, so an entry of &amp;H8 becomes &amp;H28. The result goes out with
    ''' &amp;HB5 and the state; XKeys_XK24_Update_Backlights passes &amp;H2.
    ''' </summary>
    Public Sub XKeys_XK24_SetSingleBacklight(ByVal channel As Short, ByVal state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        'Check if channel is in range.
        If channel < 1 Or channel > 24 Then
            Exit Sub
        End If

        'Highest bit for backlight color determines which layer is active.
        Dim layer1BacklightColor As Byte = Choose(channel, &H0, &H8, &H10, &H18, &H1, &H9, &H11, &H19, &H2, &HA, &H12, &H1A, &H3, &HB, &H13, &H1B, &H4, &HC, &H14, &H1C, &H5, &HD, &H15, &H1D)
        If Preferences.rbtnXKeysFlashColor2.Checked = True Then layer1BacklightColor = layer1BacklightColor + &H20
        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB5
        XKeysDataOut(2) = layer1BacklightColor
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Command &amp;HB4 with the frequency byte, zeros after it; both XK24 Init routines send 32.
    ''' </summary>
    Public Sub XKeys_XK24_Set_Flash_Frequency(ByVal freq As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB4
        XKeysDataOut(2) = freq
        For i As Integer = 3 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Command &amp;HBB with one intensity byte per color layer, as computed by
    ''' XKeys_XK24_Set_Backlight_Intensity.
    ''' </summary>
    Public Sub XKeys_XK24_Intensity(ByVal intensity_color1 As Byte, ByVal intensity_color2 As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HBB
        XKeysDataOut(2) = intensity_color1
        XKeysDataOut(3) = intensity_color2
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    Public Sub XKeys_XK24_DetectPlayKeys()
        ' Reads 22 play keys from bytes 3 to 6, bits 1 to 32, without a packet-type check. Key n
        ' comes from byte 3 + ((n-1) Mod 4) and bit 2^((n-1) \ 4), so key 22 is byte 4, bit 32.
        ' Bit 32 of bytes 5 and 6 belongs to the two function keys decoded in
        ' XKeys_XK24_DetectFunctionKeys.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(22) As Boolean

        For i = 1 To 22
            pkey_now(i) = False
        Next

        If (XKeysDataIn(3) And 1) Then pkey_now(1) = True
        If (XKeysDataIn(4) And 1) Then pkey_now(2) = True
        If (XKeysDataIn(5) And 1) Then pkey_now(3) = True
        If (XKeysDataIn(6) And 1) Then pkey_now(4) = True
        If (XKeysDataIn(3) And 2) Then pkey_now(5) = True
        If (XKeysDataIn(4) And 2) Then pkey_now(6) = True
        If (XKeysDataIn(5) And 2) Then pkey_now(7) = True
        If (XKeysDataIn(6) And 2) Then pkey_now(8) = True
        If (XKeysDataIn(3) And 4) Then pkey_now(9) = True
        If (XKeysDataIn(4) And 4) Then pkey_now(10) = True
        If (XKeysDataIn(5) And 4) Then pkey_now(11) = True
        If (XKeysDataIn(6) And 4) Then pkey_now(12) = True
        If (XKeysDataIn(3) And 8) Then pkey_now(13) = True
        If (XKeysDataIn(4) And 8) Then pkey_now(14) = True
        If (XKeysDataIn(5) And 8) Then pkey_now(15) = True
        If (XKeysDataIn(6) And 8) Then pkey_now(16) = True
        If (XKeysDataIn(3) And 16) Then pkey_now(17) = True
        If (XKeysDataIn(4) And 16) Then pkey_now(18) = True
        If (XKeysDataIn(5) And 16) Then pkey_now(19) = True
        If (XKeysDataIn(6) And 16) Then pkey_now(20) = True
        If (XKeysDataIn(3) And 32) Then pkey_now(21) = True
        If (XKeysDataIn(4) And 32) Then pkey_now(22) = True

        For i = 1 To 22
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_XK24_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_XK24_PlayKeys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    Public Sub XKeys_XK24_DetectFunctionKeys()
        ' Two function keys step the preset on their press edge. A release only clears
        ' Function_Key_Pressed, so the next press fires again; no repeat timer is armed.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(2) As Boolean

        pkey_now(1) = False
        pkey_now(2) = False

        If (XKeysDataIn(5) And 32) Then pkey_now(1) = True
        If (XKeysDataIn(6) And 32) Then pkey_now(2) = True

        For i = 1 To 2
            If pkey_now(i) And Function_Key_Pressed(i) = False Then
                Function_Key_Pressed(i) = True
                Select Case i
                    Case 1
                        Call Previous_Preset()
                    Case 2
                        Call Next_Preset()
                End Select
            End If

            If pkey_now(i) = False And Function_Key_Pressed(i) Then
                Function_Key_Pressed(i) = False
            End If

        Next


ErrorHandler:
    End Sub

    ''' <summary>
    ''' Press plays the channel and may select it; release calls PlayButtonReleased. Keys 1 to 22
    ''' only, and shift is not consulted.
    ''' </summary>
    Public Sub XKeys_XK24_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler
        Select Case key
            Case 1 To 22
                Select Case state
                    Case Is = False
                        Call PlayButtonReleased(key)
                    Case Is = True
                        Call PlayButtonPressed(key)
                        If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                            Call SelectChannel(key)
                        End If
                End Select
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Re-applies the backlight choice for both color layers. Then, if
    ''' chkXKeysFlashButtonsWhenInPlay is checked, it sets state &amp;H2 on each of keys 1 to 22
    ''' whose channel ADJS_ChannelIsPlaying reports as playing. The layer reports always go out
    ''' before the per-key reports.
    ''' </summary>
    Public Sub XKeys_XK24_Update_Backlights()
        If Preferences.chkXKeysBacklight.Checked = True Then
            If Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK24_Backlight(63, 0)
                Call XKeys_XK24_Backlight(0, 1)
            End If
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK24_Backlight(63, 1)
                Call XKeys_XK24_Backlight(0, 0)
            End If
        Else
            Call XKeys_XK24_Backlight(0, 0)
            Call XKeys_XK24_Backlight(0, 1)
        End If

        If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then
            ' The loop index serves as both key and channel number, so key k reflects channel k.
            For i As Short = 1 To 22
                If ADJS_ChannelIsPlaying(i) = True Then
                    Call XKeys_XK24_SetSingleBacklight(i, &H2)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scales each slider value by 32 and clamps it at 255 so it fits the byte parameters: 7 gives
    ''' 224, while 8 gives 256, which is clamped to 255.
    ''' </summary>
    Public Sub XKeys_XK24_Set_Backlight_Intensity()
        Dim intensity_color1 As Integer = Preferences.sldXKeysIntensity1.Value * 32
        Dim intensity_color2 As Integer = Preferences.sldXKeysIntensity2.Value * 32
        If intensity_color1 >= 256 Then intensity_color1 = 255
        If intensity_color2 >= 256 Then intensity_color2 = 255
        Call XKeys_XK24_Intensity(intensity_color1, intensity_color2)
    End Sub

    ''' <summary>
    ''' Enables the backlight, flash-color and intensity controls for IDs &amp;H403 and &amp;H405.
    ''' The function-key backlight checkbox stays disabled, unlike in XKeys_XK80_Enable_Elements.
    ''' </summary>
    Public Sub XKeys_XK24_Enable_Elements()
        Preferences.chkXKeysBacklight.Enabled = True
        Preferences.chkXKeysBacklightFunctionKeys.Enabled = False
        Preferences.grpXKeysBacklightLEDColor.Enabled = True
        Preferences.rbtnXKeysBacklightColor1.Enabled = True
        Preferences.rbtnXKeysBacklightColor2.Enabled = True
        Preferences.chkXKeysFlashButtonsWhenInPlay.Enabled = True
        Preferences.grpXKeysFlashLEDColor.Enabled = True
        Preferences.rbtnXKeysFlashColor1.Enabled = True
        Preferences.rbtnXKeysFlashColor2.Enabled = True
        Preferences.grpXKeysBacklightIntensity.Enabled = True
        Preferences.lblXKeysIntensityColor1.Enabled = True
        Preferences.sldXKeysIntensity1.Enabled = True
        Preferences.lblXKeysIntensityColor2.Enabled = True
        Preferences.sldXKeysIntensity2.Enabled = True
    End Sub

'*************************************************************************************************************************************
'XK-80 LIBRARY
'*************************************************************************************************************************************

    Public Sub XKeys_XK80_Init()                                                                                'Init X-Keys 80 remote.
        ' Start-up for ID &H441. It follows the XK24 sequence but uses level &HFF for the chosen
        ' color layer, and it sets the function-key backlights from their own checkbox before the
        ' LED mode, intensity and flash frequency.
        If Preferences.chkXKeysBacklight.Checked = True Then
            If Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK80_Backlight(&HFF, 0)
                Call XKeys_XK80_Backlight(0, 1)
            End If
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK80_Backlight(0, 0)
                Call XKeys_XK80_Backlight(&HFF, 1)
            End If
        Else
            Call XKeys_XK80_Backlight(0, 0)
            Call XKeys_XK80_Backlight(0, 1)
        End If
        Call XKeys_XK80_Backlights_FunctionKeys()
        Call XKeys_XK80_Leds(&H40)                      'Builtin flashing only
        Call XKeys_XK80_Set_Backlight_Intensity()
        Call XKeys_XK80_Set_Flash_Frequency(32)
    End Sub

    ''' <summary>
    ''' Same &amp;HB6 report as XKeys_XK24_Backlight; XK80 callers use levels 0 and &amp;HFF.
    ''' </summary>
    Public Sub XKeys_XK80_Backlight(ByVal state As Byte, ByVal color As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB6
        XKeysDataOut(2) = color
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Same &amp;HBA report as XKeys_XK24_Leds.
    ''' </summary>
    Public Sub XKeys_XK80_Leds(ByVal state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HBA
        XKeysDataOut(2) = state
        For i As Integer = 3 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Per-key backlight for play keys 1 to 64, with others ignored, looked up from the fixed
    ''' 64-entry list through 1-based Choose. The second flash color adds &amp;H50, and the result
    ''' always fits a byte: at most &amp;H3F + &amp;H50 = &amp;H8F. Sent with &amp;HB5 and the
    ''' state.
    ''' </summary>
    Public Sub XKeys_XK80_SetSingleBacklightPlayChannel(ByVal channel As Short, ByVal state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        'Check if channel is in range.
        If channel < 1 Or channel > 64 Then
            Exit Sub
        End If

        'Highest bit for backlight color determines which layer is active.
        Dim layer1BacklightColor As Byte = Choose(channel, &H0, &H8, &H10, &H18, &H20, &H28, &H30, &H38, &H1, &H9, &H11, &H19, &H21, &H29, &H31, &H39, &H2, &HA, &H12, &H1A, &H22, &H2A, &H32, &H3A, &H3, &HB, &H13, &H1B, &H23, &H2B, &H33, &H3B, &H4, &HC, &H14, &H1C, &H24, &H2C, &H34, &H3C, &H5, &HD, &H15, &H1D, &H25, &H2D, &H35, &H3D, &H6, &HE, &H16, &H1E, &H26, &H2E, &H36, &H3E, &H7, &HF, &H17, &H1F, &H27, &H2F, &H37, &H3F)
        If Preferences.rbtnXKeysFlashColor2.Checked = True Then layer1BacklightColor = layer1BacklightColor + &H50
        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB5
        XKeysDataOut(2) = layer1BacklightColor
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Same &amp;HB5 report for function keys 1 to 16, using a separate 16-entry list. The second
    ''' flash color adds &amp;H50, reaching at most &amp;H4F + &amp;H50 = &amp;H9F.
    ''' SetSinglePlaybackOption passes state &amp;H1 or &amp;H0, and the LEFT and RIGHT keys pass
    ''' &amp;H2 and &amp;H0 for key 11.
    ''' </summary>
    Public Sub XKeys_XK80_SetSingleBacklightFunctionKeys(ByVal function_key As Short, ByVal state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        'Check if function key is in range.
        If function_key < 1 Or function_key > 16 Then
            Exit Sub
        End If

        'Highest bit for backlight color determines which layer is active.
        Dim layer1BacklightColor As Byte = Choose(function_key, &H40, &H48, &H41, &H49, &H42, &H4A, &H43, &H4B, &H44, &H4C, &H45, &H4D, &H46, &H4E, &H47, &H4F)
        If Preferences.rbtnXKeysFlashColor2.Checked = True Then layer1BacklightColor = layer1BacklightColor + &H50
        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB5
        XKeysDataOut(2) = layer1BacklightColor
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Same as XKeys_XK80_SetSingleBacklightFunctionKeys, except that the &amp;H50 offset follows
    ''' the red argument rather than the flash-color radio button;
    ''' XKeys_XK80_Backlights_FunctionKeys passes True for the second backlight color.
    ''' </summary>
    Public Sub XKeys_XK80_SetSingleBacklightFunctionKeysColor(ByVal function_key As Short, ByVal state As Byte, ByVal red As Boolean)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        'Check if function key is in range.
        If function_key < 1 Or function_key > 16 Then
            Exit Sub
        End If

        'Highest bit for backlight color determines which layer is active.
        Dim layer1BacklightColor As Byte = Choose(function_key, &H40, &H48, &H41, &H49, &H42, &H4A, &H43, &H4B, &H44, &H4C, &H45, &H4D, &H46, &H4E, &H47, &H4F)
        If red = True Then layer1BacklightColor = layer1BacklightColor + &H50
        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB5
        XKeysDataOut(2) = layer1BacklightColor
        XKeysDataOut(3) = state
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' &amp;HB4 flash frequency report, identical to the XK24 one.
    ''' </summary>
    Public Sub XKeys_XK80_Set_Flash_Frequency(ByVal freq As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HB4
        XKeysDataOut(2) = freq
        For i As Integer = 3 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' &amp;HBB intensity report, identical to the XK24 one.
    ''' </summary>
    Public Sub XKeys_XK80_Intensity(ByVal intensity_color1 As Byte, ByVal intensity_color2 As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0
        XKeysDataOut(1) = &HBB
        XKeysDataOut(2) = intensity_color1
        XKeysDataOut(3) = intensity_color2
        For i As Integer = 4 To 35
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    Public Sub XKeys_XK80_DetectPlayKeys()
        ' Reads 64 play keys from bytes 3 to 10, all eight bits, without a packet-type check. Key
        ' n comes from byte 3 + ((n-1) Mod 8) and bit 2^((n-1) \ 8). Example: for key 20, 19 Mod 8
        ' = 3 gives byte 6, and 19 \ 8 = 2 gives bit value 4.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(64) As Boolean

        For i = 1 To 64
            pkey_now(i) = False
        Next

        If (XKeysDataIn(3) And 1) Then pkey_now(01) = True              'Row 1, Column 1.
        If (XKeysDataIn(4) And 1) Then pkey_now(02) = True              'Row 2, Column 1.
        If (XKeysDataIn(5) And 1) Then pkey_now(03) = True              'Row 3, Column 1.
        If (XKeysDataIn(6) And 1) Then pkey_now(04) = True              'Row 4, Column 1.
        If (XKeysDataIn(7) And 1) Then pkey_now(05) = True              'Row 5, Column 1.
        If (XKeysDataIn(8) And 1) Then pkey_now(06) = True              'Row 6, Column 1.
        If (XKeysDataIn(9) And 1) Then pkey_now(07) = True              'Row 7, Column 1.
        If (XKeysDataIn(10) And 1) Then pkey_now(08) = True             'Row 8, Column 1.
        If (XKeysDataIn(3) And 2) Then pkey_now(09) = True              'Row 1, Column 2.
        If (XKeysDataIn(4) And 2) Then pkey_now(10) = True              'Row 2, Column 2.
        If (XKeysDataIn(5) And 2) Then pkey_now(11) = True              'Row 3, Column 2.
        If (XKeysDataIn(6) And 2) Then pkey_now(12) = True              'Row 4, Column 2.
        If (XKeysDataIn(7) And 2) Then pkey_now(13) = True              'Row 5, Column 2.
        If (XKeysDataIn(8) And 2) Then pkey_now(14) = True              'Row 6, Column 2.
        If (XKeysDataIn(9) And 2) Then pkey_now(15) = True              'Row 7, Column 2.
        If (XKeysDataIn(10) And 2) Then pkey_now(16) = True             'Row 8, Column 2.
        If (XKeysDataIn(3) And 4) Then pkey_now(17) = True              'Row 1, Column 3.
        If (XKeysDataIn(4) And 4) Then pkey_now(18) = True              'Row 2, Column 3.
        If (XKeysDataIn(5) And 4) Then pkey_now(19) = True              'Row 3, Column 3.
        If (XKeysDataIn(6) And 4) Then pkey_now(20) = True              'Row 4, Column 3.
        If (XKeysDataIn(7) And 4) Then pkey_now(21) = True              'Row 5, Column 3.
        If (XKeysDataIn(8) And 4) Then pkey_now(22) = True              'Row 6, Column 3.
        If (XKeysDataIn(9) And 4) Then pkey_now(23) = True              'Row 7, Column 3.
        If (XKeysDataIn(10) And 4) Then pkey_now(24) = True             'Row 8, Column 3.
        If (XKeysDataIn(3) And 8) Then pkey_now(25) = True              'Row 1, Column 4.
        If (XKeysDataIn(4) And 8) Then pkey_now(26) = True              'Row 2, Column 4.
        If (XKeysDataIn(5) And 8) Then pkey_now(27) = True              'Row 3, Column 4.
        If (XKeysDataIn(6) And 8) Then pkey_now(28) = True              'Row 4, Column 4.
        If (XKeysDataIn(7) And 8) Then pkey_now(29) = True              'Row 5, Column 4.
        If (XKeysDataIn(8) And 8) Then pkey_now(30) = True              'Row 6, Column 4.
        If (XKeysDataIn(9) And 8) Then pkey_now(31) = True              'Row 7, Column 4.
        If (XKeysDataIn(10) And 8) Then pkey_now(32) = True             'Row 8, Column 4.
        If (XKeysDataIn(3) And 16) Then pkey_now(33) = True             'Row 1, Column 5.
        If (XKeysDataIn(4) And 16) Then pkey_now(34) = True             'Row 2, Column 5.
        If (XKeysDataIn(5) And 16) Then pkey_now(35) = True             'Row 3, Column 5.
        If (XKeysDataIn(6) And 16) Then pkey_now(36) = True             'Row 4, Column 5.
        If (XKeysDataIn(7) And 16) Then pkey_now(37) = True             'Row 5, Column 5.
        If (XKeysDataIn(8) And 16) Then pkey_now(38) = True             'Row 6, Column 5.
        If (XKeysDataIn(9) And 16) Then pkey_now(39) = True             'Row 7, Column 5.
        If (XKeysDataIn(10) And 16) Then pkey_now(40) = True            'Row 8, Column 5.
        If (XKeysDataIn(3) And 32) Then pkey_now(41) = True             'Row 1, Column 6.
        If (XKeysDataIn(4) And 32) Then pkey_now(42) = True             'Row 2, Column 6.
        If (XKeysDataIn(5) And 32) Then pkey_now(43) = True             'Row 3, Column 6.
        If (XKeysDataIn(6) And 32) Then pkey_now(44) = True             'Row 4, Column 6.
        If (XKeysDataIn(7) And 32) Then pkey_now(45) = True             'Row 5, Column 6.
        If (XKeysDataIn(8) And 32) Then pkey_now(46) = True             'Row 6, Column 6.
        If (XKeysDataIn(9) And 32) Then pkey_now(47) = True             'Row 7, Column 6.
        If (XKeysDataIn(10) And 32) Then pkey_now(48) = True            'Row 8, Column 6.
        If (XKeysDataIn(3) And 64) Then pkey_now(49) = True             'Row 1, Column 7.
        If (XKeysDataIn(4) And 64) Then pkey_now(50) = True             'Row 2, Column 7.
        If (XKeysDataIn(5) And 64) Then pkey_now(51) = True             'Row 3, Column 7.
        If (XKeysDataIn(6) And 64) Then pkey_now(52) = True             'Row 4, Column 7.
        If (XKeysDataIn(7) And 64) Then pkey_now(53) = True             'Row 5, Column 7.
        If (XKeysDataIn(8) And 64) Then pkey_now(54) = True             'Row 6, Column 7.
        If (XKeysDataIn(9) And 64) Then pkey_now(55) = True             'Row 7, Column 7.
        If (XKeysDataIn(10) And 64) Then pkey_now(56) = True            'Row 8, Column 7.
        If (XKeysDataIn(3) And 128) Then pkey_now(57) = True            'Row 1, Column 8.
        If (XKeysDataIn(4) And 128) Then pkey_now(58) = True            'Row 2, Column 8.
        If (XKeysDataIn(5) And 128) Then pkey_now(59) = True            'Row 3, Column 8.
        If (XKeysDataIn(6) And 128) Then pkey_now(60) = True            'Row 4, Column 8.
        If (XKeysDataIn(7) And 128) Then pkey_now(61) = True            'Row 5, Column 8.
        If (XKeysDataIn(8) And 128) Then pkey_now(62) = True            'Row 6, Column 8.
        If (XKeysDataIn(9) And 128) Then pkey_now(63) = True            'Row 7, Column 8.
        If (XKeysDataIn(10) And 128) Then pkey_now(64) = True           'Row 8, Column 8.

        ' All 64 entries of Play_Key_Pressed are used here, so this model fills the whole shared
        ' array.
        For i = 1 To 64
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_XK80_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_XK80_PlayKeys(i, False)
            End If
        Next


ErrorHandler:
    End Sub

    Public Sub XKeys_XK80_DetectFunctionKeys()
        ' Reads 16 function keys that alternate between bytes 11 and 12. Key n comes from byte 11
        ' + ((n-1) Mod 2) and bit 2^((n-1) \ 2), so key 7 is byte 11, bit 8. Press and release
        ' actions are handled inline instead of through separate dispatchers.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(16) As Boolean

        For i = 1 To 16
            pkey_now(i) = False
        Next

        If (XKeysDataIn(11) And 1) Then pkey_now(1) = True          'Function Key 1.
        If (XKeysDataIn(12) And 1) Then pkey_now(2) = True          'Function Key 2.
        If (XKeysDataIn(11) And 2) Then pkey_now(3) = True          'Function Key 3.
        If (XKeysDataIn(12) And 2) Then pkey_now(4) = True          'Function Key 4.
        If (XKeysDataIn(11) And 4) Then pkey_now(5) = True          'Function Key 5.
        If (XKeysDataIn(12) And 4) Then pkey_now(6) = True          'Function Key 6.
        If (XKeysDataIn(11) And 8) Then pkey_now(7) = True          'Function Key 7.
        If (XKeysDataIn(12) And 8) Then pkey_now(8) = True          'Function Key 8.
        If (XKeysDataIn(11) And 16) Then pkey_now(9) = True         'Function Key 9.
        If (XKeysDataIn(12) And 16) Then pkey_now(10) = True        'Function Key 10.
        If (XKeysDataIn(11) And 32) Then pkey_now(11) = True        'Function Key 11.
        If (XKeysDataIn(12) And 32) Then pkey_now(12) = True        'Function Key 12.
        If (XKeysDataIn(11) And 64) Then pkey_now(13) = True        'Function Key 13.
        If (XKeysDataIn(12) And 64) Then pkey_now(14) = True        'Function Key 14.
        If (XKeysDataIn(11) And 128) Then pkey_now(15) = True       'Function Key 15.
        If (XKeysDataIn(12) And 128) Then pkey_now(16) = True       'Function Key 16.
        For i = 1 To 16
            If pkey_now(i) And Function_Key_Pressed(i) = False Then
                Function_Key_Pressed(i) = True
                Select Case i
                    Case 1                              'PresetMinus
                        Call Previous_Preset()
                    Case 2                              'PresetPlus
                        Call Next_Preset()
                    Case 3                              'Restart                                                 
                        ' Option keys 3 to 8 toggle through the shared XKeys_128_Option routines.
                        ' Each then refreshes all six option key lights from Preset_TempBuffer for
                        ' the selected channel, not only the one that changed.
                        Call XKeys_128_Option_Restart()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 4                              'Loop
                        Call XKeys_128_Option_Loop()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 5                              'Pause
                        Call XKeys_128_Option_Pause()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 6                              'Hold
                        Call XKeys_128_Option_PlayWhileHold()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 7                              'Jump
                        Call XKeys_128_Option_JumpToNext()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 8                              'Auto
                        Call XKeys_128_Option_Autostart()
                        Call XKeys_XK80_SetAllPlaybackOptions(SelectedChannel)
                    Case 9                              'VOLUME DOWN KEY
                        ' The volume keys act on the preview while channel 0 is playing, and on
                        ' the selected channel in steps of 1 otherwise.
                        If ADJS_ChannelIsPlaying(0) = True Then
                            Call Inc_Dec_PreviewVolume(False)
                        Else
                            Call Inc_Dec_Volume(SelectedChannel, False, 1)
                        End If
                    Case 10                             'VOLUME UP KEY
                        If ADJS_ChannelIsPlaying(0) = True Then
                            Call Inc_Dec_PreviewVolume(True)
                        Else
                            Call Inc_Dec_Volume(SelectedChannel, True, 1)
                        End If
                    Case 11                             'LEFT
                        ' LEFT reuses the Pro preview-play action (key 12) and lights function key
                        ' 11. RIGHT reuses the Pro preview-stop action (key 14) and turns that
                        ' same key 11 light off.
                        Call XKeys_Pro_FunctionKeysPressed(12)
                        Call XKeys_XK80_SetSingleBacklightFunctionKeys(11, &H2)
                    Case 12                             'RIGHT
                        Call XKeys_Pro_FunctionKeysPressed(14)
                        Call XKeys_XK80_SetSingleBacklightFunctionKeys(11, &H0)
                    Case 13                             'REWIND GX3 AND PREVIEW CONTROL
                        ' Spooling starts on press and stops in the release branch below, which
                        ' also removes focus from the preview control.
                        Call XKeys_128_Spool_Backward(5)
                    Case 14                             'FORWARD GX3 AND PREVIEW CONTROL
                        Call XKeys_128_Spool_Forward(5)
                    Case 15                             'SHIFT KEY
                        ' Shift is held only between this press and the release below, and
                        ' XKeys_XK80_PlayKeys reads it to switch to channel selection.
                        Shift_Key_Pressed = True
                    Case 16                             'STOP ALL CHANNELS
                        ' Passes 1 and 64 to PanicStop, while the Pro stop key passes 0 and 64.
                        Call PanicStop(1, 64)
                End Select
            End If
            If pkey_now(i) = False And Function_Key_Pressed(i) Then
                Function_Key_Pressed(i) = False
                Select Case i
                    Case 13
                        Call SpoolStop()
                        PreviewControl.PreviewControlRemoveFocus()
                    Case 14
                        Call SpoolStop()
                        PreviewControl.PreviewControlRemoveFocus()
                    Case 15
                        ' Releasing key 15 clears shift, so the next play-key edge plays again
                        ' instead of selecting.
                        Shift_Key_Pressed = False
                End Select
            End If
        Next
        
ErrorHandler:
    End Sub

    ''' <summary>
    ''' With shift up, keys 1 to 64 play on press and are released on release, with optional
    ''' selection on press. With shift down, both edges select the channel and nothing plays.
    ''' </summary>
    Public Sub XKeys_XK80_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        On Error GoTo ErrorHandler
        If Shift_Key_Pressed = False Then
            Select Case key
                Case 1 To 64
                    Select Case state
                        Case Is = False
                            Call PlayButtonReleased(key)
                        Case Is = True
                            Call PlayButtonPressed(key)
                            If Preferences.chkXKeysPlayButtonSelectsChannel.Checked = True Then
                                Call SelectChannel(key)
                            End If
                    End Select
            End Select
        Else    'Select Channel
            Call SelectChannel(key)
        End If
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Turns off the unused color layer before raising the chosen one, re-applies the function-key
    ''' backlights, and, when flashing is enabled, sets state &amp;H2 on each playing channel from 1
    ''' to 64.
    ''' </summary>
    Public Sub XKeys_XK80_Update_Backlights()
        If Preferences.chkXKeysBacklight.Checked = True Then
            If Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK80_Backlight(0, 1)
                Call XKeys_XK80_Backlight(&HFF, 0)
            End If
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK80_Backlight(0, 0)
                Call XKeys_XK80_Backlight(&HFF, 1)
            End If
        Else
            Call XKeys_XK80_Backlight(0, 0)
            Call XKeys_XK80_Backlight(0, 1)
        End If
        Call XKeys_XK80_Backlights_FunctionKeys()
        If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then
            For i As Short = 1 To 64
                If ADJS_ChannelIsPlaying(i) = True Then
                    Call XKeys_XK80_SetSingleBacklightPlayChannel(i, &H2)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same scaling and clamping as XKeys_XK24_Set_Backlight_Intensity: slider 3 gives 96, and 8 or
    ''' more is clamped to 255.
    ''' </summary>
    Public Sub XKeys_XK80_Set_Backlight_Intensity()
        Dim intensity_color1 As Integer = Preferences.sldXKeysIntensity1.Value * 32
        Dim intensity_color2 As Integer = Preferences.sldXKeysIntensity2.Value * 32
        If intensity_color1 >= 256 Then intensity_color1 = 255
        If intensity_color2 >= 256 Then intensity_color2 = 255
        Call XKeys_XK80_Intensity(intensity_color1, intensity_color2)
    End Sub

    ''' <summary>
    ''' Like XKeys_XK24_Enable_Elements, but also enables the function-key backlight checkbox that
    ''' XKeys_XK80_Backlights_FunctionKeys reads.
    ''' </summary>
    Public Sub XKeys_XK80_Enable_Elements()
        Preferences.chkXKeysBacklight.Enabled = True
        Preferences.chkXKeysBacklightFunctionKeys.Enabled = True
        Preferences.grpXKeysBacklightLEDColor.Enabled = True
        Preferences.rbtnXKeysBacklightColor1.Enabled = True
        Preferences.rbtnXKeysBacklightColor2.Enabled = True
        Preferences.chkXKeysFlashButtonsWhenInPlay.Enabled = True
        Preferences.grpXKeysFlashLEDColor.Enabled = True
        Preferences.rbtnXKeysFlashColor1.Enabled = True
        Preferences.rbtnXKeysFlashColor2.Enabled = True
        Preferences.grpXKeysBacklightIntensity.Enabled = True
        Preferences.lblXKeysIntensityColor1.Enabled = True
        Preferences.sldXKeysIntensity1.Enabled = True
        Preferences.lblXKeysIntensityColor2.Enabled = True
        Preferences.sldXKeysIntensity2.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends six reports, one per option, so function keys 3 to 8 show the channel's current flags.
    ''' </summary>
    Public Sub XKeys_XK80_SetAllPlaybackOptions(ByVal channel As Short)
        Call SetSinglePlaybackOption(channel, "RES")
        Call SetSinglePlaybackOption(channel, "LOP")
        Call SetSinglePlaybackOption(channel, "PAU")
        Call SetSinglePlaybackOption(channel, "PWH")
        Call SetSinglePlaybackOption(channel, "JTN")
        Call SetSinglePlaybackOption(channel, "AUT")
    End Sub

    ''' <summary>
    ''' Maps each option code to a flag in Preset_TempBuffer and a function key: RES 3, LOP 4, PAU
    ''' 5, PWH 6, JTN 7, AUT 8. A True flag lights the key with state &amp;H1 and False writes
    ''' &amp;H0; an unknown code sends nothing.
    ''' </summary>
    Public Sub SetSinglePlaybackOption(ByVal channel As Short, ByVal opt As String)
        Select Case opt
            Case Is = "RES"
                If Preset_TempBuffer.Restart(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(3, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(3, &H0)
                End If
            Case Is = "LOP"
                If Preset_TempBuffer.Looped(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(4, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(4, &H0)
                End If
            Case Is = "PAU"
                If Preset_TempBuffer.Pause(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(5, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(5, &H0)
                End If
            Case Is = "PWH"
                If Preset_TempBuffer.Hold(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(6, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(6, &H0)
                End If
            Case Is = "JTN"
                If Preset_TempBuffer.Jump(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(7, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(7, &H0)
                End If
            Case Is = "AUT"
                If Preset_TempBuffer.Auto(channel) = True Then
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(8, &H1)
                Else
                    Call XKeys_XK80_SetSingleBacklightFunctionKeys(8, &H0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Applies chkXKeysBacklightFunctionKeys (state &amp;H1 or 0) to all 16 function keys in the
    ''' color of the checked backlight radio button. Color 2 is tested first, and if neither button
    ''' is checked no report is sent for any key.
    ''' </summary>
    Public Sub XKeys_XK80_Backlights_FunctionKeys()
        Dim state As Byte
        If Preferences.chkXKeysBacklightFunctionKeys.Checked = True Then
            state = &H1
        Else
            state = 0
        End If
        For key As Short = 1 To 16
            If Preferences.rbtnXKeysBacklightColor2.Checked = True Then
                Call XKeys_XK80_SetSingleBacklightFunctionKeysColor(key, state, True)
            ElseIf Preferences.rbtnXKeysBacklightColor1.Checked = True Then
                Call XKeys_XK80_SetSingleBacklightFunctionKeysColor(key, state, False)
            End If
        Next
    End Sub

'*************************************************************************************************************************************
'TR-3 LIBRARY
'*************************************************************************************************************************************

    Public Sub XKeys_Matrix_DetectPlayKeys()
        ' Reads 32 keys from bytes 3 to 10, bits 1 to 8. Key n comes from byte 3 + ((n-1) Mod 8)
        ' and bit 2^((n-1) \ 8), so key 12 is byte 6, bit 2. The key passed on is always 1 to 32;
        ' XKeys_Matrix_PlayKeys adds the page offset.
        On Error GoTo ErrorHandler
        Dim i As Short
        Dim pkey_now(32) As Boolean

        For i = 1 To 32
            pkey_now(i) = False
        Next

        If (XKeysDataIn(3) And 1) Then pkey_now(01) = True          'Row 1, Column 1.
        If (XKeysDataIn(4) And 1) Then pkey_now(02) = True          'Row 2, Column 1.
        If (XKeysDataIn(5) And 1) Then pkey_now(03) = True          'Row 3, Column 1.
        If (XKeysDataIn(6) And 1) Then pkey_now(04) = True          'Row 4, Column 1.
        If (XKeysDataIn(7) And 1) Then pkey_now(05) = True          'Row 5, Column 1.
        If (XKeysDataIn(8) And 1) Then pkey_now(06) = True          'Row 6, Column 1.
        If (XKeysDataIn(9) And 1) Then pkey_now(07) = True          'Row 7, Column 1.
        If (XKeysDataIn(10) And 1) Then pkey_now(08) = True         'Row 8, Column 1.
        If (XKeysDataIn(3) And 2) Then pkey_now(09) = True          'Row 1, Column 2.
        If (XKeysDataIn(4) And 2) Then pkey_now(10) = True          'Row 2, Column 2.
        If (XKeysDataIn(5) And 2) Then pkey_now(11) = True          'Row 3, Column 2.
        If (XKeysDataIn(6) And 2) Then pkey_now(12) = True          'Row 4, Column 2.
        If (XKeysDataIn(7) And 2) Then pkey_now(13) = True          'Row 5, Column 2.
        If (XKeysDataIn(8) And 2) Then pkey_now(14) = True          'Row 6, Column 2.
        If (XKeysDataIn(9) And 2) Then pkey_now(15) = True          'Row 7, Column 2.
        If (XKeysDataIn(10) And 2) Then pkey_now(16) = True         'Row 8, Column 2.
        If (XKeysDataIn(3) And 4) Then pkey_now(17) = True          'Row 1, Column 3.
        If (XKeysDataIn(4) And 4) Then pkey_now(18) = True          'Row 2, Column 3.
        If (XKeysDataIn(5) And 4) Then pkey_now(19) = True          'Row 3, Column 3.
        If (XKeysDataIn(6) And 4) Then pkey_now(20) = True          'Row 4, Column 3.
        If (XKeysDataIn(7) And 4) Then pkey_now(21) = True          'Row 5, Column 3.
        If (XKeysDataIn(8) And 4) Then pkey_now(22) = True          'Row 6, Column 3.
        If (XKeysDataIn(9) And 4) Then pkey_now(23) = True          'Row 7, Column 3.
        If (XKeysDataIn(10) And 4) Then pkey_now(24) = True         'Row 8, Column 3.
        If (XKeysDataIn(3) And 8) Then pkey_now(25) = True          'Row 1, Column 4.
        If (XKeysDataIn(4) And 8) Then pkey_now(26) = True          'Row 2, Column 4.
        If (XKeysDataIn(5) And 8) Then pkey_now(27) = True          'Row 3, Column 4.
        If (XKeysDataIn(6) And 8) Then pkey_now(28) = True          'Row 4, Column 4.
        If (XKeysDataIn(7) And 8) Then pkey_now(29) = True          'Row 5, Column 4.
        If (XKeysDataIn(8) And 8) Then pkey_now(30) = True          'Row 6, Column 4.
        If (XKeysDataIn(9) And 8) Then pkey_now(31) = True          'Row 7, Column 4.
        If (XKeysDataIn(10) And 8) Then pkey_now(32) = True         'Row 8, Column 4.

        ' Play_Key_Pressed is indexed by the raw key 1 to 32, before any page offset is applied.
        For i = 1 To 32
            If pkey_now(i) And Play_Key_Pressed(i) = False Then
                'KEY WAS JUST PRESSED
                Play_Key_Pressed(i) = True
                Call XKeys_Matrix_PlayKeys(i, True)
            End If

            If pkey_now(i) = False And Play_Key_Pressed(i) Then
                'KEY WAS JUST RELEASED
                Play_Key_Pressed(i) = False
                Call XKeys_Matrix_PlayKeys(i, False)
            End If
        Next

ErrorHandler:
    End Sub

    Public Sub XKeys_Matrix_PlayKeys(ByVal key As Short, ByVal state As Boolean)
        ' Shifts the key by 32 when GTT70ActiveScreen is 1 on page 2, or 2 on a page above 4, so
        ' the 32-key matrix reaches channels 1 to 64; key 5 on screen 2, page 5 becomes channel
        ' 37. The offset also applies to releases, so a page change between press and release
        ' releases a different channel from the one pressed.
        On Error GoTo ErrorHandler
        Select Case GTT70ActiveScreen
            Case Is = 1
                If GTT70ActiveChannelPage = 2 Then key = key + 32
            Case Is = 2
                If GTT70ActiveChannelPage > 4 Then key = key + 32
        End Select
        Select Case state
            Case Is = False
                Call PlayButtonReleased(key)
            Case Is = True
                Call PlayButtonPressed(key)
                ' SelectChannel is called only when the channel differs from SelectedChannel, so
                ' pressing the channel already selected does not call it again.
                If Preferences.chkTR3PlayButtonSelectsChannel.Checked = True Then
                    If key <> SelectedChannel Then
                        Call SelectChannel(key)
                    End If
                End If
        End Select
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Command &amp;HB3 with an LED index and a state, zeros through index 35; this module uses
    ''' indices 6 and 7 with states 0, 1 and 2.
    ''' </summary>
    Public Sub XKeys_Matrix_Leds(ByVal led_index As Byte, ByVal led_state As Byte)
        On Error GoTo ErrorHandler
        If XKeysDeviceEnabled = False Then Exit Sub
        Dim result As Integer

        XKeysDataOut(0) = &H0                           'The reason why the report ID must be &H0,
        XKeysDataOut(1) = &HB3                          'and the 2nd element in the array is the write command &HB3 is because in
        XKeysDataOut(2) = led_index                     'hidapi a write-command via USB always sends the data as a request from a
        XKeysDataOut(3) = led_state                     'control channel. Even if you've used a Bulk or Interrupt transfer, the write
        For i As Integer = 4 To 35                      'request is still sent as a special USB control transfer.
            XKeysDataOut(i) = &H0
        Next
        result = XKeysDevices(XKeysDeviceID).WriteData(XKeysDataOut)

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Used by InitializeXKeys, DisconnectXKeys and the layer routine below. The LED index is fixed
    ''' at 6 here, while the yellow routine uses 7, and flash only matters when state is True.
    ''' </summary>
    Public Sub XKeys_Matrix_Switch_Green_LED(ByVal state As Boolean, ByVal flash As Boolean)
        If state = True Then                            'Switch channel status led on.
            If flash = True Then
                Call XKeys_Matrix_Leds(6, 2)            'Flashing on is active.
            Else
                Call XKeys_Matrix_Leds(6, 1)            'Flashing on is NOT active.
            End If
        Else                                            'Switch channel status led off.
            Call XKeys_Matrix_Leds(6, 0)
        End If
    End Sub

    ''' <summary>
    ''' Same state choice as the green routine, on LED index 7.
    ''' </summary>
    Public Sub XKeys_Matrix_Switch_Yellow_LED(ByVal state As Boolean, ByVal flash As Boolean)
        If state = True Then                            'Switch circuit status led on.
            If flash = True Then
                Call XKeys_Matrix_Leds(7, 2)            'Flashing on is active.
            Else
                Call XKeys_Matrix_Leds(7, 1)            'Flashing on is NOT active.
            End If
        Else                                            'Switch circuit status led off.
            Call XKeys_Matrix_Leds(7, 0)
        End If
    End Sub

    ''' <summary>
    ''' Lights yellow in exactly the cases where XKeys_Matrix_PlayKeys adds 32 (screen 1 page 2,
    ''' screen 2 page 5 or more) and green in the unshifted cases (screen 1 page 1, screen 2 page 4
    ''' or less). Screen 1 on any other page, or any other screen, leaves both LEDs unchanged. In
    ''' each case the LED being turned off is written first.
    ''' </summary>
    Public Sub XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
        If GTT70ActiveScreen = 1 And GTT70ActiveChannelPage = 1 Then
            Call XKeys_Matrix_Switch_Yellow_LED(False, Preferences.chkTR3FlashChannelLeds.Checked)  'Switch circuit layer1 led off.
            Call XKeys_Matrix_Switch_Green_LED(True, Preferences.chkTR3FlashChannelLeds.Checked)    'Switch channel layer1 led on.
        End If
        If GTT70ActiveScreen = 1 And GTT70ActiveChannelPage = 2 Then
            Call XKeys_Matrix_Switch_Green_LED(False, Preferences.chkTR3FlashChannelLeds.Checked)   'Switch circuit layer0 led off.
            Call XKeys_Matrix_Switch_Yellow_LED(True, Preferences.chkTR3FlashChannelLeds.Checked)    'Switch channel layer0 led on.
        End If
        If GTT70ActiveScreen = 2 And GTT70ActiveChannelPage <= 4 Then  'Switch circuit layer1 led off.
            Call XKeys_Matrix_Switch_Yellow_LED(False, Preferences.chkTR3FlashChannelLeds.Checked)
            Call XKeys_Matrix_Switch_Green_LED(True, Preferences.chkTR3FlashChannelLeds.Checked)    'Switch channel layer1 led on.
        End If
        If GTT70ActiveScreen = 2 And GTT70ActiveChannelPage >= 5 Then
            Call XKeys_Matrix_Switch_Green_LED(False, Preferences.chkTR3FlashChannelLeds.Checked)
            Call XKeys_Matrix_Switch_Yellow_LED(True, Preferences.chkTR3FlashChannelLeds.Checked)    'Switch channel layer0 led on.
        End If
    End Sub

End Module
