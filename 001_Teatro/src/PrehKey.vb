' Connects a USB keypad through the GALLARIA library and turns its key events into cart-wall
' playback, channel, preset, spooling and display actions. Device events only record a pressed (1)
' or released (2) state per key in a byte buffer. A 50 ms Windows Forms timer then empties that
' buffer and dispatches each key on the UI thread. Activation clears the buffer, opens the device
' and starts the timer, and deactivation stops the timer before closing the device. When the open
' device disconnects, a synthetic press of key 61 is buffered so that the lost-remote dialog runs
' from a timer tick rather than inside the device event.
Imports GALLARIA

Module PrehKey
    Private prehAPI As GALLARIA_Class = Nothing
    Private prehDevice As USB_Device = Nothing
    ''' <summary>
    ''' Set while a tick is dispatching keys, so that a tick arriving during that work, such as
    ''' while a called routine pumps messages, skips the buffer instead of dispatching it twice.
    ''' </summary>
    Private Preh_Command_Execution_In_Progress As Boolean = False
    ''' <summary>
    ''' True while key 50 is held. It redirects keys 1 to 48, 59 and 60 and suppresses keys 51 to
    ''' 58.
    ''' </summary>
    Private Preh_Channel_Select_Active As Boolean = False
    Public Preh_Key_Timer As System.Windows.Forms.Timer = New System.Windows.Forms.Timer
    Public Preh_Keyboard_Online As Boolean = False
    Public TR4_Online As Boolean = False

    ''' <summary>
    ''' Indexes 0 to 62, with slot 0 unused. Values are 0 for nothing pending, 1 for pressed and 2
    ''' for released. Key numbers index it directly, so the device must report keys from 1 to 62.
    ''' </summary>
    Private Preh_Key_Buttons(62) As Byte

    ' ###################################
    ' TR4 controlling
    ' ###################################
    Public Sub Activate_Preh_Keyboard()
        SystemMessages.AddSystemMessage("Activating TR-4 Remote...", "Remote")

        ' This sets Preh_Keyboard_Online to show whether a device was actually opened, and the
        ' rest of activation depends on it.
        Initialize_Preh_API()

        If Preh_Keyboard_Online = True Then

            Start_Prehkey_Timer()
            TR4_Online = True

            ' Display size 5 is unavailable while the remote is active. If it was selected, size 4
            ' is chosen instead, and the display style is re-sent only when the serial port is
            ' open.
            Preferences.optDM500Size_5.Enabled = False
            If Preferences.optDM500Size_5.Checked = True Then
                Preferences.optDM500Size_4.Checked = True
                If MainForm.COMPort1.IsOpen = True Then Call DM500_Set_Display_Style()
            End If

        End If

    End Sub

    Public Sub Deactivate_Preh_Keyboard()

        SystemMessages.AddSystemMessage("Deactivating TR-4 Remote...", "Remote")

        ' Stopping the timer first means any keys still buffered are never dispatched. They are
        ' cleared on the next Initialize_Preh_API.
        Stop_PrehKey_Timer()
        ClosePrehDevice()

        TR4_Online = False

        Preferences.optDM500Size_5.Enabled = True

    End Sub

    Public Sub Initialize_Preh_API()

        'Initialize all the keys to have no state
        Dim i As Integer
        ' Slot 0 is skipped because key numbers start at 1.
        For i = 1 To 62
            Preh_Key_Buttons(i) = 0
        Next

        Try
            prehAPI = New GALLARIA_Class(Nothing, True)
            OpenPrehDevice()

        Catch ex As OverflowException
            Preh_Keyboard_Online = False
            SystemMessages.AddSystemMessage(ex.Message, "Remote")
        End Try

    End Sub

    Private Sub OpenPrehDevice()

        ' A null result means no matching device was found. The same usage-page value is checked
        ' again when status changes arrive.
        prehDevice = prehAPI.OpenDevice(65530US)

        If prehDevice IsNot Nothing Then
            ' Handlers are attached only after a successful open, to the device and to the API
            ' instance created in this initialization.
            AddHandler prehDevice.OnReceivedPOSkey, AddressOf PrehDevice_OnReceivedPOSkey
            AddHandler prehAPI.OnDeviceStatusChanged, AddressOf PrehAPI_OnDeviceStatusChanged
            prehDevice.SetFATFingerAlarm(False)
            Preh_Keyboard_Online = True

        Else

            Preh_Keyboard_Online = False

            Dim msg_response As DialogResult

            If Main.UILanguage = "english" Then
                msg_response = MessageBox.Show("No TR-4 keyboard found!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                msg_response = MessageBox.Show("Keine TR-4 Tastaur gefunden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


            ' When the user acknowledges the message, the TR-4 mode option is cleared so the
            ' preferences reflect that no remote is present.
            If msg_response = DialogResult.OK Then
                Preferences.chkTR4Mode.Checked = False
            End If

        End If
    End Sub

    Public Sub ClosePrehDevice()

        ' The null check makes repeated calls harmless once the device has been released.
        If prehDevice IsNot Nothing Then
            prehDevice.Close()
            prehDevice = Nothing
        End If

    End Sub

    Private Sub PrehDevice_OnReceivedPOSkey(ByVal sender As Object, ByVal e As GALLARIA.EventArguments.OnReceivedPOSkey)

        ' Only the latest state per key survives until the next tick. For example, a press and a
        ' release within one 50 ms interval leave state 2, so only the release is dispatched.
        Send_Key_To_Buffer(e.Key, e.Pressed)

    End Sub

    Private Sub PrehAPI_OnDeviceStatusChanged(ByVal sender As Object, ByVal e As GALLARIA.EventArguments.OnDeviceStatusChanged)

        If e.ConnectedStatusChanged = True Then

            If e.ChangedDevice.UsagePage = 65530 Then

                ' Only the disconnection of the currently open device, matched by device path, is
                ' handled. Other devices on the same usage page and reconnections are ignored.
                If prehDevice IsNot Nothing AndAlso e.ChangedDevice.DevicePath.Equals(prehDevice.DevicePath) = True AndAlso e.ChangedDevice.IsConnected = False Then

                    prehDevice.Close()
                    prehDevice = Nothing

                    ' Key 61 is not a physical key here; it routes the lost-remote handling
                    ' through the timer dispatch.
                    Send_Key_To_Buffer(61, True)


                End If
            End If
        End If
    End Sub

    Private Sub Send_Key_To_Buffer(ByVal key_nr As Short, ByVal key_state As Boolean)

        Select Case key_state
            Case True
                Preh_Key_Buttons(key_nr) = 1
            Case False
                Preh_Key_Buttons(key_nr) = 2
        End Select

    End Sub

    Public Sub Activate_Preh_Logfile()


    End Sub

    Public Sub Start_Prehkey_Timer()
        ' Start and Stop must be called in pairs, because each Start attaches the tick handler
        ' again.
        AddHandler Preh_Key_Timer.Tick, AddressOf Preh_Key_Timer_Tick
        Preh_Key_Timer.Interval = 50
        Preh_Key_Timer.Enabled = True
        Preh_Key_Timer.Start()
    End Sub

    Public Sub Stop_PrehKey_Timer()
        Preh_Key_Timer.Stop()
        Preh_Key_Timer.Enabled = False
        RemoveHandler Preh_Key_Timer.Tick, AddressOf Preh_Key_Timer_Tick
    End Sub

    Public Sub Preh_Key_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        If Preh_Command_Execution_In_Progress = False Then
            Preh_Command_Execution_In_Progress = True

            Dim btn_nr As Short
            ' Keys are processed in ascending order within a tick. For example, if key 10 and key
            ' 50 presses are both pending, key 10 plays its sound before channel select becomes
            ' active.
            For btn_nr = 1 To 62
                Select Case Preh_Key_Buttons(btn_nr)
                    Case 1
                        Preh_Key_Buttons(btn_nr) = 0
                        Preh_Key_Distribution(btn_nr, True)
                    Case 2
                        Preh_Key_Buttons(btn_nr) = 0
                        Preh_Key_Distribution(btn_nr, False)
                    Case Else
                        ' Nothing 
                End Select
            Next

            Preh_Command_Execution_In_Progress = False
        End If

    End Sub

    Private Sub Preh_Key_Distribution(ByVal key_nr As Short, ByVal key_state As Boolean)

        ' Hold the channel select button to enable channel selection
        ' Keys 51 to 58 are ignored as long as channel select is held
        If Preh_Channel_Select_Active = True And (key_nr > 50 And key_nr < 59) Then
            Exit Sub
        End If
        Select Case key_state
            Case True 'Button pressed
                Select Case key_nr
                    Case 1 To 48 ' Channel Select & Play Sound in Cart Wall
                        If Preh_Channel_Select_Active = True Then
                            ' Channel Select
                            SelectChannel(key_nr)
                            DM500_Select_Display_Channel(key_nr)
                        Else
                            ' Play Sound
                            PlayButtonPressed(key_nr)
                            ' The sound is triggered first, and the channel changes only if it
                            ' differs from the current one. The display is updated in both cases.
                            If key_nr <> Teatro.SelectedChannel Then
                                SelectChannel(key_nr)
                            End If
                            DM500_Select_Display_Channel(key_nr)
                        End If
                    Case 49 ' Panic Stop
                        PanicStop(1, 64)
                    Case 50 ' Channel Selector Up
                        Preh_Channel_Select_Active = True
                    Case 51 ' Preset Up
                        Next_Preset()
                    Case 52 ' Preset Down
                        Previous_Preset()
                    Case 53 ' Next Fader Group
                        If Preferences.chkDM500Enabled.Checked = True Then
                            DM500_Draw_Pages(True)
                        End If
                    Case 54 ' Previous Fader Group
                        If Preferences.chkDM500Enabled.Checked = True Then
                            DM500_Draw_Pages(False)
                        End If
                    Case 55 ' Next Display View
                        DM500_Switch_To_Next_Display_View()
                    Case 56 ' Previous Display View
                        DM500_Switch_To_Previous_Display_View()
                    Case 57 ' Play Cart
                        XKeys_128_Preview_Play()
                    Case 58 ' Pause Cart
                        XKeys_128_Preview_Stop()
                    Case 59 ' Puls Down / KAK Back
                        If Preh_Channel_Select_Active = True Then
                            ' Jump back 10s in selected CH
                            If ADJS_GetPlaybackPositionMSec(Teatro.SelectedChannel) > 10000 Then
                                ADJS_SetPlaybackPosition(Teatro.SelectedChannel, (ADJS_GetPlaybackPositionMSec(Teatro.SelectedChannel) - 10000), 0)
                            Else
                                ADJS_SetPlaybackPosition(Teatro.SelectedChannel, 0, 0)
                            End If
                        Else
                            ' Manual Spool Backward
                            XKeys_128_Spool_Backward(10000)
                        End If
                    Case 60 ' Puls Up / KAK Forward
                        If Preh_Channel_Select_Active = True Then
                            ' Jump forward 10s in selected CH
                            If ADJS_GetPlaybackPositionMSec(Teatro.SelectedChannel) + 10000 < ADJS_GetSoundLengthMSec(Teatro.SelectedChannel) Then
                                ADJS_SetPlaybackPosition(Teatro.SelectedChannel, (ADJS_GetPlaybackPositionMSec(Teatro.SelectedChannel) + 10000), 0)
                            End If
                        Else
                            ' Manual Spool Forward
                            XKeys_128_Spool_Forward(10000)
                        End If
                    Case 61 ' Remote Lost

                        ' The timer stays stopped while the modal dialog is open, so no buffered
                        ' keys are dispatched meanwhile.
                        Stop_PrehKey_Timer()

                        If MainForm.COMPort1.IsOpen = True Then MainForm.COMPort1.Close()

                        Dim msg_response As DialogResult

                        If Main.UILanguage = "english" Then
                            msg_response = MessageBox.Show("No TR-4 Remote Controller detected!" + vbCrLf + "Power on the Remote and hit 'Retry', or hit 'Cancel' to continue without the Remote.", "Remote Control Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Else
                            msg_response = MessageBox.Show("Keine TR-4 Fernbedienung erkannt!" + vbCrLf + "Schalten Sie die Fernbedienung an und betätigen Sie 'Wiederholen', oder 'Abbrechen' um ohne die Fernbedienung fortzufahren.", "Remote Control Fehler", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If


                        If msg_response = DialogResult.Cancel Then
                            Preferences.chkDM500Enabled.Checked = False
                            Preferences.chkTR4Mode.Checked = False
                        ElseIf msg_response = DialogResult.Retry Then
                            'Retry connecting the Preh Keyboard
                            DM500_Activation(True)
                            ' On Retry, the remote is reactivated only if the DM500 option is
                            ' still enabled afterwards. Otherwise the timer remains stopped and
                            ' keys are no longer dispatched.
                            If Preferences.chkDM500Enabled.Checked = True Then
                                Activate_Preh_Keyboard()
                            End If

                        End If
                    Case 62 ' Channel Selector Down
                        'Do Nothing

                End Select
            Case False 'Button released
                Select Case key_nr
                    Case 1 To 48 ' Toggle Cart Wall button
                        ' Do nothing when holding the channel select button
                        If Preh_Channel_Select_Active = True Then
                            Exit Sub
                        End If

                        PlayButtonReleased(key_nr)

                    Case 50 ' Channel Selector Up
                        ' Releasing key 50 ends channel-select mode. Releases of keys 49 and 51 to
                        ' 62 have no action.
                        Preh_Channel_Select_Active = False
                End Select

        End Select

    End Sub

End Module
