' Event handlers and helpers for the preferences form that turn control changes into calls on the
' audio engines (ASIO, WDM, WASAPI), MIDI and timecode settings, and several attached hardware
' panels and displays. Most handlers read the control's new state, copy it into a shared global,
' and call a device routine so the hardware follows at once. The two FillMainGridWithDisplayNames
' methods rebuild SfGridSetup.SfGridOutputCollection from the ticked rows of
' SfOutputDeviceNamesGrid. They then push each output slot's display name into the main grid, and
' btnDeviceNamesReset_Click calls them after restoring default names. The GPIO handlers open or
' close a port and then store its active state in one of three scopes chosen by radio buttons.
Imports Syncfusion.XlsIO
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms
Imports System.Windows.Forms
Imports C1.C1Zip
Imports Microsoft.Win32
Imports System.Math
Imports Syncfusion.Drawing


Partial Public Class Preferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only while FillMainGridWithDisplayNamesWDM or FillMainGridWithDisplayNamesWASAPI
    ''' rebuilds the output collection, and cleared at the end whether the rebuild finished or
    ''' failed.
    ''' </summary>
    Private CollectionLoading As Boolean

    ''' <summary>
    ''' Rebuilds the output list from the WDM device tables and relabels the main grid;
    ''' ROSWDM_SoundDeviceName, ROSWDM_SoundDeviceOriginalName and ROSWDM_SoundDeviceDisplayName are
    ''' read as parallel lists with the same index.
    ''' </summary>
    Public Sub FillMainGridWithDisplayNamesWDM()

        ' Any runtime error jumps straight to L0, so CollectionLoading is still reset even when a
        ' grid or table access fails partway.
        On Error GoTo L0

        CollectionLoading = True

        SfGridSetup.SfGridOutputCollection.Clear()

        ' Column 1 holds the show/hide tick and column 3 the display name; the tick is compared as
        ' the string "True", so only ticked rows add their name, in grid order.
        For Y1 = 1 To SfOutputDeviceNamesGrid.RowCount
            If CStr(SfOutputDeviceNamesGrid(Y1, 1).CellValue) = "True" Then
                SfGridSetup.SfGridOutputCollection.Add(SfOutputDeviceNamesGrid(Y1, 3).Text)
            End If
        Next

        ' When no row is ticked, the first WDM device is added and row 1 is ticked, so the
        ' collection is not left empty.
        If SfGridSetup.SfGridOutputCollection.Count = 0 Then
            SfGridSetup.SfGridOutputCollection.Add(ROSWDM.ROSWDM_SoundDeviceDisplayName(0))
            SfOutputDeviceNamesGrid(1, 1).CellValue = True
        End If

        ' Each of the 64 output slots looks up its saved device name among the original names and,
        ' on the first match, shows that device's current display name; slots with no match keep
        ' what the grid already shows.
        For Counter1 = 1 To 64
            For Counter2 = 0 To ROSWDM.ROSWDM_SoundDeviceName.Count - 1
                If Preset_TempBuffer.SoundDeviceName(Counter1) = ROSWDM.ROSWDM_SoundDeviceOriginalName(Counter2) Then
                    SfGridWrite.Set_Output(Counter1, ROSWDM.ROSWDM_SoundDeviceDisplayName(Counter2))
                    Exit For
                End If
            Next
        Next

' Reached on normal completion and on error alike.
L0:

        CollectionLoading = False

    End Sub

    ''' <summary>
    ''' Same steps as the WDM version, reading the ROSWASAPI tables, which are again read as
    ''' parallel lists sharing one index.
    ''' </summary>
    Public Sub FillMainGridWithDisplayNamesWASAPI()

        ' Errors skip to L0 so the loading flag is always cleared.
        On Error GoTo L0

        CollectionLoading = True

        SfGridSetup.SfGridOutputCollection.Clear()

        ' Collects the column-3 names of rows whose column-1 tick reads "True".
        For Y1 = 1 To SfOutputDeviceNamesGrid.RowCount
            If CStr(SfOutputDeviceNamesGrid(Y1, 1).CellValue) = "True" Then
                SfGridSetup.SfGridOutputCollection.Add(SfOutputDeviceNamesGrid(Y1, 3).Text)
            End If
        Next

        ' Falls back to the first WASAPI device and ticks row 1 when nothing was selected.
        If SfGridSetup.SfGridOutputCollection.Count = 0 Then
            SfGridSetup.SfGridOutputCollection.Add(ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(0))
            SfOutputDeviceNamesGrid(1, 1).CellValue = True
        End If

        ' For slots 1 to 64 the first original-name match decides the display name written to the
        ' main grid.
        For Counter1 = 1 To 64
            For Counter2 = 0 To ROSWASAPI.ROSWASAPI_SoundDeviceName.Count - 1
                If Preset_TempBuffer.SoundDeviceName(Counter1) = ROSWASAPI.ROSWASAPI_SoundDeviceOriginalName(Counter2) Then
                    SfGridWrite.Set_Output(Counter1, ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(Counter2))
                    Exit For
                End If
            Next
        Next

L0:

        CollectionLoading = False

    End Sub

    ''' <summary>
    ''' Restores default names, order and visibility for the active engine after the user confirms,
    ''' then refreshes the preferences grid, the preview device and the main grid in that order.
    ''' </summary>
    Private Sub btnDeviceNamesReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceNamesReset.Click
        Dim Modus As DialogResult

        ' Any UILanguage other than "english" gets the German prompt.
        If UILanguage = "english" Then
            Modus = MessageBox.Show("This will reset the displayed names, the order" & vbNewLine & _
                                    "of the sounddvices and their display status" & vbNewLine & _
                                    "to their original values!", "Device Parameters", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        Else
            Modus = MessageBox.Show("Die Anzeigenamen, die Reihenfolge der Ausgänge, sowie" & vbNewLine & _
                                    "der Anzeigestatus werden auf den Standardwert zurück gesetzt!", "Geräte Einstellungen", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        End If

        ' Cancel leaves every name and state untouched.
        If Modus = DialogResult.Cancel Then Exit Sub

        ' ASIO display names are built from channel pairs: with channel names A, B, C, D the loop
        ' visits 0 and 2, giving "A / B" at index 0 and "C / D" at index 1; with an odd count such
        ' as 5 the last channel is left unpaired.
        If ADJS_AudioEngine = "ASIO" Then
            Dim Anzahl1 = 0
            For Counter1 = 0 To ZENNENO.ZENNENO_SoundDeviceChannelName.Count - 2 Step 2
                ZENNENO.ZENNENO_SoundDeviceDisplayName(Anzahl1) = ZENNENO.ZENNENO_SoundDeviceChannelName(Counter1) & " / " & ZENNENO.ZENNENO_SoundDeviceChannelName(Counter1 + 1)
                ZENNENO.ZENNENO_SoundDeviceDisplayState(Anzahl1) = True
                Anzahl1 += 1
            Next
            ZENNENO.FillPreferencesGridWithASIOChannelPairNames()
            ZENNENO.SetPreviewDeviceASIO()
            FillMainGridWithDisplayNamesASIO()
        ElseIf ADJS_AudioEngine = "WDM" Then
            ' WDM and WASAPI names are restored one to one from the original names and every
            ' device is made visible again.
            For Counter1 = 0 To ROSWDM.ROSWDM_SoundDeviceName.Count - 1
                ROSWDM.ROSWDM_SoundDeviceDisplayName(Counter1) = ROSWDM.ROSWDM_SoundDeviceOriginalName(Counter1)
                ROSWDM.ROSWDM_SoundDeviceDisplayState(Counter1) = True
            Next
            ROSWDM.FillPreferencesGridWithWDMChannelNames()
            ROSWDM.SetPreviewDeviceWDM()
            FillMainGridWithDisplayNamesWDM()
        ElseIf ADJS_AudioEngine = "WASAPI" Then
            For Counter1 = 0 To ROSWASAPI.ROSWASAPI_SoundDeviceName.Count - 1
                ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(Counter1) = ROSWASAPI.ROSWASAPI_SoundDeviceOriginalName(Counter1)
                ROSWASAPI.ROSWASAPI_SoundDeviceDisplayState(Counter1) = True
            Next
            ROSWASAPI.FillPreferencesGridWithWASAPIChannelNames()
            ROSWASAPI.SetPreviewDeviceWASAPI()
            FillMainGridWithDisplayNamesWASAPI()
        End If

        ' Ticks every row of the names grid, matching the display states set to True above.
        For CounterX = 1 To SfOutputDeviceNamesGrid.RowCount
            SfOutputDeviceNamesGrid(CounterX, 1).CellValue = True
        Next

    End Sub

    ''' <summary>
    ''' Stores the chosen preview device in the variable of the active engine and switches output 0,
    ''' which this form uses for all preview calls, to it.
    ''' </summary>
    Private Sub cmbPreviewOutputDevice_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPreviewOutputDevice.DropDownClosed
        If ADJS_AudioEngine = "ASIO" Then
            PreviewSoundDeviceASIO = cmbPreviewOutputDevice.Items(cmbPreviewOutputDevice.SelectedIndex)
            ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)
        End If
        If ADJS_AudioEngine = "WDM" Then
            PreviewSoundDeviceWDM = cmbPreviewOutputDevice.Items(cmbPreviewOutputDevice.SelectedIndex)
            ChangeOutputDevice(0, PreviewSoundDeviceWDM, False)
        End If
        If ADJS_AudioEngine = "WASAPI" Then
            PreviewSoundDeviceWASAPI = cmbPreviewOutputDevice.Items(cmbPreviewOutputDevice.SelectedIndex)
            ChangeOutputDevice(0, PreviewSoundDeviceWASAPI, False)
        End If
        ' The surround channel choice goes back to its first entry for every engine after a device
        ' change.
        cmbPreviewOutputSurroundChannel.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Only WDM and WASAPI apply a surround channel, and only when output 0 reports more than two
    ''' speakers; the sound is reloaded so the new speaker routing takes effect while playback
    ''' continues.
    ''' </summary>
    Private Sub cmbPreviewOutputSurroundChannel_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPreviewOutputSurroundChannel.DropDownClosed
        If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
            If ADJS_Get_Surround_Speakers_Count(0) > 2 Then
                ADJS_Set_Surround_Configuration(0)
                SetSurroundSpeaker(0, cmbPreviewOutputSurroundChannel.SelectedIndex)
                Audio.ReloadSoundAndContinuePlayback(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the slider position to decibels, drops the fraction toward zero (for example -12.7
    ''' becomes -12), applies it to output 0 and keeps it in PreviewVolume.
    ''' </summary>
    Private Sub sldPreviewLevel_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sldPreviewLevel.Scroll
        Dim Volume As Single

        Volume = ConvertLinearToDB(sldPreviewLevel.Value)
        Volume = Truncate(Volume)
        ADJS_Set_Volume(0, Volume)
        PreviewVolume = Volume
        ' A result of exactly -100 is shown as "inf." instead of a number.
        If Volume = -100 Then
            lblPreviewVolume.Text = "inf."
        Else
            lblPreviewVolume.Text = CStr(Volume) & "dB"
        End If
        ' The value is mirrored to the external display only while it is enabled and showing
        ' screen 10; five trailing spaces cover leftover characters when the new text is shorter
        ' than the previous one.
        If chkDM500Enabled.Checked Then
            If DM500ActiveScreen = 10 Then
                DM500_Send_Text(lblPreviewVolume.Text & "     ", 14, 8, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The "-" entry means no MIDI input: the enable box is cleared and locked and input stops; any
    ''' other entry unlocks the box and starts input only if it was already ticked.
    ''' </summary>
    Private Sub cmbMidiIn_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMidiInDevice.DropDownClosed
        If cmbMidiInDevice.Items.Count <= 0 Then Exit Sub

        If cmbMidiInDevice.Items(cmbMidiInDevice.SelectedIndex).ToString <> "-" Then
            chkMidiInEnabled.Enabled = True
            If chkMidiInEnabled.Checked Then
                Midi_In_Start()
            End If
        Else
            chkMidiInEnabled.Checked = False
            chkMidiInEnabled.Enabled = False
            Midi_In_Stop()
        End If
    End Sub

    ''' <summary>
    ''' Same rule for MIDI output: "-" stops and locks, a real device starts output only when the
    ''' box is ticked.
    ''' </summary>
    Private Sub cmbMidiOut_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMidiOutDevice.DropDownClosed
        If cmbMidiOutDevice.Items.Count <= 0 Then Exit Sub

        If cmbMidiOutDevice.Items(cmbMidiOutDevice.SelectedIndex).ToString <> "-" Then
            chkMidiOutEnabled.Enabled = True
            If chkMidiOutEnabled.Checked Then
                Midi_Out_Start()
            End If
        Else
            chkMidiOutEnabled.Checked = False
            chkMidiOutEnabled.Enabled = False
            Midi_Out_Stop()
        End If
    End Sub

    Private Sub chkMidiInEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMidiInEnabled.Click
        If chkMidiInEnabled.Checked Then
            Midi_In_Start()
        Else
            Midi_In_Stop()
        End If
    End Sub

    Private Sub chkMidiOutEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMidiOutEnabled.Click
        If chkMidiOutEnabled.Checked Then
            Midi_Out_Start()
        Else
            Midi_Out_Stop()
        End If
    End Sub

    ''' <summary>
    ''' Activating the reader clears both MTC_Valid flags so no earlier timecode is trusted, and
    ''' starts MIDIStopTimer at 250 ms; deactivating stops the timer.
    ''' </summary>
    Private Sub chkMTCReaderActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTCReaderActive.Click
        If chkMTCReaderActive.Checked = True Then
            MTCActive = True
            MTC_Valid1 = False
            MTC_Valid2 = False
            MainForm.MIDIStopTimer.Interval = 250
            MainForm.MIDIStopTimer.Enabled = True
        Else
            MTCActive = False
            MainForm.MIDIStopTimer.Enabled = False
        End If
    End Sub

    Private Sub chkMTCAdjustLoopTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTCLoopPlayback.Click
        MTCLoopPlayback = chkMTCLoopPlayback.Checked
    End Sub

    Private Sub chkMTCDetectGaps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTCDetectGaps.Click
        MTCDetectGaps = chkMTCDetectGaps.Checked
    End Sub

    ''' <summary>
    ''' The stop timer is started here only when the reader is also active, while unticking always
    ''' stops it, even if the reader stays on.
    ''' </summary>
    Private Sub chkMTCStopSounds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTCStopSounds.Click
        If chkMTCStopSounds.Checked Then
            If chkMTCReaderActive.Checked Then
                MainForm.MIDIStopTimer.Interval = 250
                MainForm.MIDIStopTimer.Enabled = True
            End If
        Else
            MainForm.MIDIStopTimer.Enabled = False
        End If
    End Sub

    Private Sub cmbMTCFrameRate_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMTCFrameRate.DropDownClosed
        ' Copies the selected list item as the frame rate value.
        MTCFrameRate = cmbMTCFrameRate.Items(cmbMTCFrameRate.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Swallows every keystroke so the value can change only through the spin buttons.
    ''' </summary>
    Private Sub updMidiPRGChannel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles updMidiPRGChannel.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Turning Enabled off and back on moves focus away from the control, so its text field never
    ''' stays focused for typing.
    ''' </summary>
    Private Sub updMidiPRGChannel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updMidiPRGChannel.GotFocus
        updMidiPRGChannel.Enabled = False
        updMidiPRGChannel.Enabled = True
    End Sub

    Private Sub cmbMidiAllStopNote_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIAllStopNote.DropDownClosed
        ' Translates the note text shown in the list into its byte value.
        MIDIStopAllNote = ConvertNoteStringToByteValue(cmbMIDIAllStopNote.SelectedItem().ToString)
    End Sub

    Private Sub cmbMidiAllStopChannel_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIAllStopChannel.DropDownClosed
        ' The list shows channels counted from 1 while the stored byte counts from 0, so "1"
        ' becomes 0 and "16" becomes 15.
        MIDIStopAllChannel = CByte(Val(cmbMIDIAllStopChannel.SelectedItem()) - 1)
    End Sub

    Private Sub chkEnableXKeysDevice1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableXKeysDevice1.Click
        ActivateXKeys()
    End Sub

    ''' <summary>
    ''' Model codes 625 and 693 switch their backlights directly, and switching them on clears the
    ''' flash option; codes 1027, 1029 and 1089 refresh through their own update routines, and other
    ''' codes do nothing.
    ''' </summary>
    Private Sub chkXKeysBacklight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXKeysBacklight.Click
        If chkXKeysBacklight.Checked = True Then
            Select Case XKeysModel
                Case 625, 693
                    XKeys_Stick_Backlights(1)
                    chkXKeysFlashButtonsWhenInPlay.Checked = False
                Case 1027, 1029
                    XKeys_XK24_Update_Backlights()
                Case 1089
                    XKeys_XK80_Update_Backlights()
            End Select
        Else
            Select Case XKeysModel
                Case 625, 693
                    XKeys_Stick_Backlights(0)
                Case 1027, 1029
                    XKeys_XK24_Update_Backlights()
                Case 1089
                    XKeys_XK80_Update_Backlights()
            End Select
        End If
    End Sub

    Private Sub chkXKeysBacklightFunctionKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXKeysBacklightFunctionKeys.Click
        XKeys_XK80_Backlights_FunctionKeys()
    End Sub

    ''' <summary>
    ''' For models 625 and 693 flashing and steady backlight exclude each other, so the lights are
    ''' switched off and the backlight box is cleared; the other listed models only refresh.
    ''' </summary>
    Private Sub chkXKeysFlashButtonsWhenInPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXKeysFlashButtonsWhenInPlay.Click
        Select Case XKeysModel
            Case 625, 693
                XKeys_Stick_Backlights(0)
                chkXKeysBacklight.Checked = False
            Case 1027, 1029
                XKeys_XK24_Update_Backlights()
            Case 1089
                XKeys_XK80_Update_Backlights()
        End Select
    End Sub

    ''' <summary>
    ''' The colour and flash radios have no effect on models 625 and 693; only codes 1027, 1029 and
    ''' 1089 refresh their backlights.
    ''' </summary>
    Private Sub rbtnXKeysBacklightColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnXKeysBacklightColor1.Click
        Select Case XKeysModel
            Case 1027, 1029
                XKeys_XK24_Update_Backlights()
            Case 1089
                XKeys_XK80_Update_Backlights()
        End Select
    End Sub

    Private Sub rbtnXKeysBacklightColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnXKeysBacklightColor2.Click
        Select Case XKeysModel
            Case 1027, 1029
                XKeys_XK24_Update_Backlights()
            Case 1089
                XKeys_XK80_Update_Backlights()
        End Select
    End Sub

    Private Sub rbtnXKeysFlashColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnXKeysFlashColor1.Click
        Select Case XKeysModel
            Case 1027, 1029
                XKeys_XK24_Update_Backlights()
            Case 1089
                XKeys_XK80_Update_Backlights()
        End Select
    End Sub

    Private Sub rbtnXKeysFlashColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnXKeysFlashColor2.Click
        Select Case XKeysModel
            Case 1027, 1029
                XKeys_XK24_Update_Backlights()
            Case 1089
                XKeys_XK80_Update_Backlights()
        End Select
    End Sub

    ''' <summary>
    ''' Only indexes 0 and 1 are mapped; any other index, including -1 when nothing is selected,
    ''' leaves XKeysLayout unchanged.
    ''' </summary>
    Private Sub cmbXKeysLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbXKeysLayout.SelectedIndexChanged
        Select Case cmbXKeysLayout.SelectedIndex
            Case 0
                XKeysLayout = 0
            Case 1
                XKeysLayout = 1
        End Select
    End Sub

    ''' <summary>
    ''' Shared by both intensity sliders; the routine for the current model sends the new intensity.
    ''' </summary>
    Private Sub sldXKeysIntensity1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sldXKeysIntensity1.Scroll, sldXKeysIntensity2.Scroll
        Select Case XKeysModel
            Case 1027, 1029
                XKeys_XK24_Set_Backlight_Intensity()
            Case 1089
                XKeys_XK80_Set_Backlight_Intensity()
        End Select
    End Sub

    ''' <summary>
    ''' Writes the current backlight state into the device's EEPROM only after the user confirms.
    ''' </summary>
    Private Sub btnSaveBacklightStateToXKEEPROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBacklightStateToXKEEPROM.Click
        Dim Modus As DialogResult

        If UILanguage = "english" Then
            Modus = MessageBox.Show("This will save the current backlight settings" & vbNewLine & _
                                    "into the EEPROM of the XK-24 / XK-80 device.", "Backlight", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        Else
            Modus = MessageBox.Show("Die aktuellen Einstellungen der Hintergrundbeleuchtung" & vbNewLine & _
                                   "werden in den EEPROM des XK-24 / XK-80 Gerätes gespeichert.", "Hintergrundbeleuchtung", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        End If
        If Modus = DialogResult.Cancel Then Exit Sub

        XKeys_Save_Backlight_State_To_EEPROM()
    End Sub

    Private Sub chkDM500Enabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDM500Enabled.Click
        DM500_Activation(chkDM500Enabled.Checked)
    End Sub

    ''' <summary>
    ''' Shared by all six size options; the page offset goes back to 0 before the new style is
    ''' applied, so paging starts from the first page.
    ''' </summary>
    Private Sub optDM500Size_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDM500Size_5.Click, optDM500Size_4.Click, optDM500Size_3.Click, optDM500Size_2.Click, optDM500Size_1.Click, optDM500Size_0.Click
        DM500Pageoffset = 0
        DM500_Set_Display_Style()
    End Sub

    ''' <summary>
    ''' Stores 0 or 3 in DM500HMS depending on the chosen format, then redraws only when the display
    ''' is enabled and showing screen 1.
    ''' </summary>
    Private Sub optDM500TimeFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDM500TimeFormat_0.Click, optDM500TimeFormat_1.Click
        If optDM500TimeFormat_0.Checked Then DM500HMS = 0
        If optDM500TimeFormat_1.Checked Then DM500HMS = 3
        If chkDM500Enabled.Checked And DM500ActiveScreen = 1 Then
            DM500Pageoffset = 0
            ' Select Case True takes the first checked size option: sizes 0 and 1 show items 1 to
            ' 4, sizes 2 and 3 items 1 to 8, size 4 items 1 to 16 and size 5 items 1 to 32.
            Select Case True
                Case optDM500Size_0.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 4
                Case optDM500Size_1.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 4
                Case optDM500Size_2.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 8
                Case optDM500Size_3.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 8
                Case optDM500Size_4.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 16
                Case optDM500Size_5.Checked
                    DM500DisplayedLower = 1
                    DM500DisplayedUpper = 32
            End Select
            DM500_Set_Display_Size()
            DM500_Draw_Soundlist()
            ' Only size option 3 also draws the preset list.
            If optDM500Size_3.Checked = True Then
                DM500_Draw_PresetList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The brightness sent is the list index plus one, so the first entry sends 1.
    ''' </summary>
    Private Sub cmbDM500Brightness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDM500Brightness.SelectedIndexChanged
        DM500_Set_Display_Brightness(cmbDM500Brightness.SelectedIndex + 1)
    End Sub

    Private Sub chkTR4Mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTR4Mode.Click
        If chkTR4Mode.Checked Then
            Activate_Preh_Keyboard()
        Else
            Deactivate_Preh_Keyboard()
        End If
    End Sub

    ''' <summary>
    ''' Opens or closes the remote link; if either call raises an error, the error is reported under
    ''' this handler's name and the box is cleared again.
    ''' </summary>
    Private Sub chkEnableTRCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTREnabled.Click
        On Error GoTo L0

        If chkTREnabled.Checked Then
            Activate_TR_Remote()
        Else
            Close_TR_Remote()
        End If

        Exit Sub
L0:
        ReportError("chkEnableTRCom_Click")
        chkTREnabled.Checked = False
    End Sub

    ''' <summary>
    ''' Shared by both channel display options; the screen is redrawn only while the remote is
    ''' enabled and COMPort1 is open.
    ''' </summary>
    Private Sub rbtnEA408ChannelDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnEA408ChannelDisplay.Click, rbtnEA408ChannelDisplayWithPresetList.Click
        If chkTREnabled.Checked And MainForm.COMPort1.IsOpen Then
            EA408MainScreen(True)
            EA408DrawPresetList()
            EA408DrawAllSoundnames()
        End If
    End Sub

#Region "Touchscreen Units"

    ''' <summary>
    ''' Sends a new contrast only when the spin value differs from the stored EA9710DisplayContrast.
    ''' </summary>
    Private Sub updEA9710DisplayContrast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updEA9710DisplayContrast.Click
        If EA9710DisplayContrast <> CInt(updEA9710DisplayContrast.Value) Then
            EA9710SetContrast(updEA9710DisplayContrast.Value)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the output update is caught and discarded, so changing the value never
    ''' raises an error to the form.
    ''' </summary>
    Private Sub updBacklightIntensity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updTR3BacklightIntensity.ValueChanged
        Try
            If chkTREnabled.Checked Then
                Set_GPO()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Brightness is sent only while the remote is enabled, and failures are silently ignored.
    ''' </summary>
    Private Sub updTR3DisplayBrightness_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updTR3DisplayBrightness.ValueChanged
        Try
            If chkTREnabled.Checked Then
                SetBacklightBrightness()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Beep and buzzer exclude each other: ticking either one clears the other.
    ''' </summary>
    Private Sub chkTR3TouchscreenBeep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTR3TouchscreenBeep.Click
        chkTR3TouchscreenBuzzer.Checked = False
    End Sub

    Private Sub chkTR3TouchscreenBuzzer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTR3TouchscreenBuzzer.Click
        chkTR3TouchscreenBeep.Checked = False
    End Sub

    ''' <summary>
    ''' Shared by both channel count options; 32 channels selects screen 1 and 8 channels screen 2,
    ''' and the channel page is reset to 1 before both screen and channels are fully redrawn.
    ''' </summary>
    Private Sub rbtnGTT70AChannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnGTT70A32Channels.Click, rbtnGTT70A8Channels.Click
        If rbtnGTT70A32Channels.Checked Then GTT70ActiveScreen = 1
        If rbtnGTT70A8Channels.Checked Then GTT70ActiveScreen = 2
        GTT70ActiveChannelPage = 1
        Draw_Active_Screen(True)
        Draw_All_Channels(True, True, True)
    End Sub

    Private Sub rbtnEA9710DisplayLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        rbtnEA9710DisplayLayout1.Click, _
        rbtnEA9710DisplayLayout2.Click, _
        rbtnEA9710DisplayLayout3.Click, _
        rbtnEA9710DisplayLayout4.Click

        ' Select Case True stores the number of the first checked layout option.
        Select Case True
            Case rbtnEA9710DisplayLayout1.Checked
                EA9710ScreenLayout = 1
            Case rbtnEA9710DisplayLayout2.Checked
                EA9710ScreenLayout = 2
            Case rbtnEA9710DisplayLayout3.Checked
                EA9710ScreenLayout = 3
            Case rbtnEA9710DisplayLayout4.Checked
                EA9710ScreenLayout = 4
        End Select
        ' While hotkey mode is on the layout is only stored, so the hotkey screen stays on the
        ' display.
        If Not chkEA9710HotkeyMode.Checked Then
            EA9710RedrawScreen()
        End If
    End Sub

    ''' <summary>
    ''' Hotkey mode starts only when the box is ticked and COMPort1 is open; otherwise the normal
    ''' screen is redrawn and EA9710HotkeyMode is set False, even if the box itself stays ticked.
    ''' </summary>
    Private Sub chkEA9710HotkeyMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEA9710HotkeyMode.Click
        If chkEA9710HotkeyMode.Checked And MainForm.COMPort1.IsOpen Then
            EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
            EA9710RedrawHotkeyScreen()
            EA9710HotkeyMode = True
        Else
            EA9710RedrawScreen()
            EA9710HotkeyMode = False
        End If
    End Sub

    Private Sub btnTR3TFTCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTR3TFTCalibration.Click
        Touchscreen_Calibration()
    End Sub

    Private Sub btnTR3FirmwareUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTR3FirmwareUpdate.Click
        Firmware_Update()
    End Sub

    Private Sub chkTR3FlashChannelLeds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTR3FlashChannelLeds.Click
        XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
    End Sub

    ''' <summary>
    ''' The three handler pairs below block typing and drop focus on their spin controls in the same
    ''' way as updMidiPRGChannel.
    ''' </summary>
    Private Sub updTR3DisplayBrightness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles updTR3DisplayBrightness.KeyPress
        e.Handled = True
    End Sub

    Private Sub updTR3DisplayBrightness_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updTR3DisplayBrightness.GotFocus
        updTR3DisplayBrightness.Enabled = False
        updTR3DisplayBrightness.Enabled = True
    End Sub

    Private Sub updEA9710DisplayContrast_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles updEA9710DisplayContrast.KeyPress
        e.Handled = True
    End Sub

    Private Sub updEA9710DisplayContrast_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updEA9710DisplayContrast.GotFocus
        updEA9710DisplayContrast.Enabled = False
        updEA9710DisplayContrast.Enabled = True
    End Sub

    Private Sub updTR3BacklightIntensity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles updTR3BacklightIntensity.KeyPress
        e.Handled = True
    End Sub

    Private Sub updTR3BacklightIntensity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updTR3BacklightIntensity.GotFocus
        updTR3BacklightIntensity.Enabled = False
        updTR3BacklightIntensity.Enabled = True
    End Sub

#End Region

    Private Sub chkJLCEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJLCEnabled.Click
        JLC_Activation(chkJLCEnabled.Checked)
    End Sub

    Private Sub chkJLCInvertLCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJLCInvertLCD.Click
        Rackshot_GlobalInverseSelect(chkJLCInvertLCD.Checked)
    End Sub

    ''' <summary>
    ''' While the info text is used, the abbreviation and artist-or-title options are locked.
    ''' </summary>
    Private Sub chkJLCUseInfoText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJLCUseInfoText.CheckedChanged
        If chkJLCUseInfoText.Checked Then
            chkJLCAbbreviateNames.Enabled = False
            chkJLCArtistnameOnly.Enabled = False
            chkJLCSongtitleOnly.Enabled = False
        Else
            chkJLCAbbreviateNames.Enabled = True
            chkJLCArtistnameOnly.Enabled = True
            chkJLCSongtitleOnly.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Artist-only and title-only exclude each other, though both may be off.
    ''' </summary>
    Private Sub chkJLCArtistnameOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJLCArtistnameOnly.Click
        If chkJLCArtistnameOnly.Checked Then chkJLCSongtitleOnly.Checked = False
    End Sub

    Private Sub chkJLCSongtitleOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJLCSongtitleOnly.Click
        If chkJLCSongtitleOnly.Checked Then chkJLCArtistnameOnly.Checked = False
    End Sub

    ''' <summary>
    ''' Ticking tries to open port 1; if it did not open, clearing the box fires this handler again,
    ''' which closes the port and stores False.
    ''' </summary>
    Private Sub chkPIODeviceActive1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPIODeviceActive1.CheckedChanged
        If chkPIODeviceActive1.Checked Then
            ' A successfully opened port gets its line directions set and its lines reset before
            ' use.
            GPIO.OpenPIO(1)
            If Not GPIO.PIOIsOpen1 Then
                chkPIODeviceActive1.Checked = False
            Else
                GPIO.InitializePortDirections(1)
                GPIO.ResetLines(1)
            End If
        Else
            GPIO.ClosePIO(1)
        End If
        ' The state is saved for each scope whose radio is checked: the current user's registry
        ' for global, GPIO.PIOActive1 for the playlist, Preset_TempBuffer for the preset.
        If rbtnPIOGlobal.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive1", CStr(chkPIODeviceActive1.Checked))
        End If
        If rbtnPIOPlaylist.Checked Then
            GPIO.PIOActive1 = chkPIODeviceActive1.Checked
        End If
        If rbtnPIOPreset.Checked Then
            Preset_TempBuffer.PIOActive1 = chkPIODeviceActive1.Checked
        End If
    End Sub

    ''' <summary>
    ''' Same open, verify, initialise and store sequence as port 1, for port 2.
    ''' </summary>
    Private Sub chkPIODeviceActive2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPIODeviceActive2.CheckedChanged
        If chkPIODeviceActive2.Checked Then
            GPIO.OpenPIO(2)
            If Not GPIO.PIOIsOpen2 Then
                chkPIODeviceActive2.Checked = False
            Else
                GPIO.InitializePortDirections(2)
                GPIO.ResetLines(2)
            End If
        Else
            GPIO.ClosePIO(2)
        End If
        If rbtnPIOGlobal.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive2", CStr(chkPIODeviceActive2.Checked))
        End If
        If rbtnPIOPlaylist.Checked Then
            GPIO.PIOActive2 = chkPIODeviceActive2.Checked
        End If
        If rbtnPIOPreset.Checked Then
            Preset_TempBuffer.PIOActive2 = chkPIODeviceActive2.Checked
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for port 3, storing PIOActive3 in the checked scope.
    ''' </summary>
    Private Sub chkPIODeviceActive3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPIODeviceActive3.CheckedChanged
        If chkPIODeviceActive3.Checked Then
            GPIO.OpenPIO(3)
            If Not GPIO.PIOIsOpen3 Then
                chkPIODeviceActive3.Checked = False
            Else
                GPIO.InitializePortDirections(3)
                GPIO.ResetLines(3)
            End If
        Else
            GPIO.ClosePIO(3)
        End If
        If rbtnPIOGlobal.Checked Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive3", CStr(chkPIODeviceActive3.Checked))
        End If
        If rbtnPIOPlaylist.Checked Then
            GPIO.PIOActive3 = chkPIODeviceActive3.Checked
        End If
        If rbtnPIOPreset.Checked Then
            Preset_TempBuffer.PIOActive3 = chkPIODeviceActive3.Checked
        End If
    End Sub

    ''' <summary>
    ''' Gives the GPIO tab focus as soon as the mouse pointer enters it.
    ''' </summary>
    Private Sub tabGPIO_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabGPIO.MouseEnter
        tabGPIO.Focus()
    End Sub

End Class
