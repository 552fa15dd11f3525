''' <summary>
''' Drives a serial-attached control surface that has ten button LCDs, bank keys, four function keys
''' and a shift key. JLC_Activation opens COMPort2 and tests CTS, then sends an initialising command
''' sequence and writes channel names to the LCDs. The DataReceived handler queues three-byte key
''' messages. Rackshot_KeyDispatcher reads an up/down byte and a key code from indexes 1 and 2 of
''' JLC_ReceiveBuffer and routes them to the key handlers. In Sound Mode (1) the LCD keys play
''' channels banked by JLC_ChannelOffset, and in Preset Mode (2) they pick presets banked by
''' JLC_PresetOffset. Every outgoing command is assembled in the shared JLC_SendBuffer and written
''' by JLC_Send_Buffer, so only one command can be built and sent at a time.
''' </summary>
Module JLCRemotes

    ''' <summary>
    ''' Raised by COMPort2_DataReceived once JLC_KeyMessages holds a new key message.
    ''' </summary>
    Public COMPort2_BytesReceived As Boolean = False

    ''' <summary>
    ''' Bytes 1 and 2 of each key message not yet dispatched, in the order received, so a press and
    ''' its release that arrive within one Com2Timer tick are both dispatched.
    ''' </summary>
    Public JLC_KeyMessages As New Queue(Of Byte())


    ''' <summary>
    ''' Every Select Case on this value in the module handles only 1. With any other value,
    ''' activation opens the port but sends no setup, and received bytes are not evaluated.
    ''' </summary>
    Public JLC_Remote_Model As Byte = 1
    '1 = Rackshot
    Public JLC_SystemMode As Byte
    '1 = Sound Mode
    '2 = Preset Mode

    Public JLC_ReceiveBuffer(32) As Byte
    ''' <summary>
    ''' Every command builder below overwrites this buffer from index 0 and sends only its own
    ''' prefix. Two builders running at once would mix their bytes, so calls must stay on one
    ''' thread.
    ''' </summary>
    Public JLC_SendBuffer(128) As Byte

    Public JLC_ShiftKey_Pressed As Boolean = False

    Public JLC_ChannelOffset As Short = 0       'Shows which bank is currently in LCD display in Sound Mode: 0 = Bank 1, 10 = Bank 2...
    Public JLC_PresetOffset As Integer = 0      'Shows which bank is currently in LCD display in Preset Mode: 0 = Bank 1, 10 = Bank 2...


    ''' <summary>
    ''' Indexes 1 to 64 are channels and index 0 is unused. The SetIndicator routines keep at most
    ''' one of the three flags true per channel, so each LED state is sent once rather than on every
    ''' call.
    ''' </summary>
    Public JLC_PlayIndicatorSet(64) As Boolean
    Public JLC_PauseIndicatorSet(64) As Boolean
    Public JLC_EndIndicatorSet(64) As Boolean

    ''' <summary>
    ''' Index 0 holds the character code and indexes 1 to 7 hold the pattern rows. SpriteData copies
    ''' all eight bytes into message positions 6 to 13.
    ''' </summary>
    Public JLC_SpriteData(7) As Byte


    ''' <summary>
    ''' Every runtime error in this routine jumps to ReportError. Failures that the code detects
    ''' itself, such as no CTS or a port that is already open, show a message box in the UI language
    ''' and uncheck the enable option instead.
    ''' </summary>
    Public Sub JLC_COMPort2_Open()
        On Error GoTo ErrorHandler
        '---OPENS AND CONFIGURES COM PORT 2---

        Dim Com1Name As String = "COM1"

        ' With an empty list the name stays "COM1". With items but no selection, SelectedIndex is
        ' -1, the lookup raises, and the handler runs.
        If Preferences.cmbJLCComPort.Items.Count > 0 Then
            Com1Name = CStr(Preferences.cmbJLCComPort.Items(Preferences.cmbJLCComPort.SelectedIndex))
        End If

        ' The port is configured only while it is closed. An already-open port takes the "in use"
        ' branch below and is left as it is.
        If MainForm.COMPort2.IsOpen = False Then
            MainForm.COMPort2.PortName = Com1Name
            MainForm.COMPort2.BaudRate = 38400
            MainForm.COMPort2.Parity = IO.Ports.Parity.Odd
            MainForm.COMPort2.DataBits = 8
            MainForm.COMPort2.Handshake = System.IO.Ports.Handshake.None
            MainForm.COMPort2.StopBits = IO.Ports.StopBits.One
            MainForm.COMPort2.Encoding = System.Text.Encoding.ASCII
            MainForm.COMPort2.RtsEnable = False
            MainForm.COMPort2.ReadBufferSize = 512
            MainForm.COMPort2.ReadTimeout = -1
            MainForm.COMPort2.WriteBufferSize = 512
            MainForm.COMPort2.WriteTimeout = -1
            ' A threshold of 1 raises DataReceived for every incoming byte. Mono, which raises no
            ' DataReceived and has no threshold, reads on the Com2Timer tick instead.
            If Not DataReceivedByTimer Then MainForm.COMPort2.ReceivedBytesThreshold = 1


            If MainForm.COMPort2.IsOpen = False Then
                MainForm.COMPort2.Open()
            End If


            '---TEST SIGNAL HIGH---
            If MainForm.COMPort2.CtsHolding = True Then
                If MainForm.COMPort2.IsOpen = True Then
                    ' The 100 ms Com2Timer tick drives the later handling of received data. It is
                    ' enabled only after the port has opened with CTS present.
                    MainForm.Com2Timer.Enabled = True
                    MainForm.Com2Timer.Interval = 100
                End If
            Else
                If MainForm.COMPort2.IsOpen = True Then
                    MainForm.COMPort2.Close()
                End If
                If UILanguage = "english" Then
                    MessageBox.Show("No J.L.C. Remote connected at RS-232 port " + Com1Name, "COM Port Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Keine J.L.C. Remoteangeschlossen an RS-232 Port: " + Com1Name, "COM Port Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Unchecking the option leaves the preference matching the closed port.
                Preferences.chkJLCEnabled.Checked = False
            End If
        Else
            If UILanguage = "english" Then
                MessageBox.Show("COM Port Error!" & vbNewLine & "Port is already in use or not existing.", "J.L.C. Remote", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("COM Port Fehler!" & vbNewLine & "Port ist bereits belegt oder nicht vorhanden.", "J.L.C. Remote", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Preferences.chkJLCEnabled.Checked = False
        End If
        Exit Sub
ErrorHandler:
        ' The control name passed here identifies where the error came from in the report.
        ReportError("cmbJLCComPort")
    End Sub

    ''' <summary>
    ''' Errors are swallowed. The timer is disabled only when the port was actually open.
    ''' </summary>
    Public Sub JLC_COMPort2_Close()
        On Error GoTo ErrorHandler
        '---CLOSES COM PORT 2---
        If MainForm.COMPort2.IsOpen = True Then
            MainForm.COMPort2.Close()
            MainForm.Com2Timer.Enabled = False
        End If
        Exit Sub
ErrorHandler:
    End Sub


    Public Sub JLC_Send_Command(ByVal command As String)


    End Sub

    ''' <summary>
    ''' The first size bytes of JLC_SendBuffer are written only while the port is open and CTS is
    ''' high; otherwise the command is dropped without notice. With WriteTimeout at -1, Write blocks
    ''' until the driver accepts the bytes.
    ''' </summary>
    Public Sub JLC_Send_Buffer(ByVal size As Integer)
        On Error GoTo ErrorHandler
        If MainForm.COMPort2.IsOpen = True Then
            If MainForm.COMPort2.CtsHolding = True Then
                MainForm.COMPort2.Write(JLC_SendBuffer, 0, size)
            End If
        End If

        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Runs on a serial port worker thread, not the UI thread (on Mono, on the Com2Timer tick),
    ''' and writes the shared receive buffer.
    ''' </summary>
    Public Sub COMPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Any read error ends the handler quietly. Bytes still pending are read on the next event.
        On Error GoTo Errorhandler
        Dim port As IO.Ports.SerialPort = CType(sender, IO.Ports.SerialPort)

        ' BytesToRead is converted to Boolean, so the loop runs while any byte is pending and
        ' stops at zero.
        While port.BytesToRead
            Select Case JLC_Remote_Model
                '---RACKSHOT---
                Case 1
                    '---READ AND EVALUATE DATA IN COM BUFFER---
                    JLC_ReceiveBuffer(0) = port.ReadByte
                    Select Case JLC_ReceiveBuffer(0)
                        ' A leading 128 starts a three-byte key message. With ReadTimeout at -1
                        ' the next two ReadByte calls block this handler until both bytes arrive.
                        ' For example, 128,0,5 queues update 0 and key 5, which the dispatcher
                        ' turns into a press of screen button 6.
                        Case 128
                            ' The array elements are evaluated left to right, so the first byte
                            ' after 128 lands at index 0 and the second at index 1.
                            Dim message As Byte() = {CByte(port.ReadByte), CByte(port.ReadByte)}
                            ' The queue itself is the lock object, and any code that dequeues must
                            ' take the same lock because this runs off the UI thread.
                            SyncLock JLC_KeyMessages
                                JLC_KeyMessages.Enqueue(message)
                            End SyncLock
                            ' The flag is raised only after the message is in the queue, so a
                            ' reader that sees True finds it there.
                            COMPort2_BytesReceived = True
                        ' A first byte other than 128 is not a key message. Every byte pending at
                        ' that moment is read and discarded, and the loop goes on with whatever
                        ' arrives later.
                        Case Else
                            Dim Buffersize = port.BytesToRead
                            For i = 1 To Buffersize
                                Dim dis As Byte = port.ReadByte
                            Next
                    End Select
            End Select
        End While
        Exit Sub
Errorhandler:
    End Sub

    ''' <summary>
    ''' The error is only logged; the port stays open and nothing is retried.
    ''' </summary>
    Public Sub COMPort2_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
        SystemMessages.AddSystemMessage("COM2 ERROR RECEIVED!", "System")
    End Sub

    ''' <summary>
    ''' True brings the remote up and fills its displays. False blanks it and closes the port, but
    ''' only if the port is open.
    ''' </summary>
    Public Sub JLC_Activation(ByVal state As Boolean)
        Select Case state
            Case True
                SystemMessages.AddSystemMessage("Activating J.L.Cooper Remote...", "Remote")
                ' JLC_COMPort2_Open reports failure only through message boxes, so the result is
                ' checked through IsOpen here.
                JLC_COMPort2_Open()
                If MainForm.COMPort2.IsOpen = False Then
                    SystemMessages.AddSystemMessage("COM Port for JLC Remote could not be opened!", "Remote")
                    Preferences.chkJLCEnabled.Checked = False
                    Exit Sub
                End If


                Select Case JLC_Remote_Model

                    '---RACKSHOT---
                    Case 1
                        ' Activation always starts in Sound Mode with preset bank 1.
                        JLC_SystemMode = 1
                        JLC_PresetOffset = 0


                        ' The setup goes in this order: ID request, local off, blink divider 5,
                        ' then 3-line mode and colour pair 1,1 on each of the ten LCDs, then
                        ' global inversion from the preference, which itself waits 100 ms.
                        Rackshot_IDRequest()
                        Rackshot_LocalOff()
                        BlinkRateDivider(5)
                        For i As Byte = 1 To 10
                            SetScreenDefinition_3LineMode(i)
                            Button_LEDs_Color(i, 1, 1)
                        Next

                        Rackshot_GlobalInverseSelect(Preferences.chkJLCInvertLCD.Checked)

                        ' The offset must be 0 before SendSoundnameRange, because that routine
                        ' ignores a start channel outside the current bank.
                        JLC_ChannelOffset = 0
                        SendSoundnameRange(1, 10)
                        ' Only bank key 1 is marked on, matching offset 0.
                        Button_LEDs_BankKeys(1, True)
                        For i As Byte = 2 To 8
                            Button_LEDs_BankKeys(i, False)
                        Next
                        ' Stale flags would stop SetIndicator_* from resending LED states, so all
                        ' 64 channels are cleared.
                        For i As Integer = 1 To 64
                            JLC_PlayIndicatorSet(i) = False
                            JLC_PauseIndicatorSet(i) = False
                            JLC_EndIndicatorSet(i) = False
                        Next
                End Select

            Case False
                SystemMessages.AddSystemMessage("Deactivating J.L.Cooper Remote...", "Remote")

                ' With the port already closed, deactivation exits at once and JLC_COMPort2_Close
                ' is not reached.
                If MainForm.COMPort2.IsOpen = True Then
                    Select Case JLC_Remote_Model

                        '---RACKSHOT---
                        Case 1
                            ' Before closing, all ten LEDs get colour pair 7,7 and all ten LCDs
                            ' get blanks.
                            For i As Byte = 1 To 10
                                Button_LEDs_Color(i, 7, 7)
                            Next
                            ClearDisplayRange(1, 10)

                    End Select

                Else
                    Exit Sub
                End If

                ' The port closes last so that the blanking commands above can still be written.
                JLC_COMPort2_Close()

        End Select
    End Sub


    ''' <summary>
    ''' Index 1 holds 0 for a press or 1 for a release, and index 2 holds the key code. For example,
    ''' code 42 goes to bank button 42 - 39 = 3, and code 51 goes to function key 51 - 49 = 2. Codes
    ''' outside the listed ranges, and any index 1 value above 2, are ignored.
    ''' </summary>
    Public Sub Rackshot_KeyDispatcher()
        On Error GoTo ErrorHandler
        'Host responses
        Select Case JLC_ReceiveBuffer(1)
            Case 0 To 1
                Select Case JLC_ReceiveBuffer(2)
                    Case 0 To 9
                        ' Codes 0 to 9 become LCD buttons 1 to 10.
                        Rackshot_LCDButtons(JLC_ReceiveBuffer(2) + 1, JLC_ReceiveBuffer(1))

                    Case 40 To 47
                        Rackshot_BankButtons(JLC_ReceiveBuffer(2) - 39, JLC_ReceiveBuffer(1))

                    Case 50 To 53
                        Rackshot_FKeys(JLC_ReceiveBuffer(2) - 49, JLC_ReceiveBuffer(1))

                    Case 54
                        Rackshot_ShiftKey(JLC_ReceiveBuffer(1))

                    Case 72
                        Rackshot_EncoderPushSwitch(JLC_ReceiveBuffer(1))

                End Select

            ' Index 1 equal to 2 is recognised, but both of its code ranges perform no action.
            Case 2
                Select Case JLC_ReceiveBuffer(2)
                    Case 1 To 15
                        '(lba*)

                    Case 112 To 127
                        '(lbi*)

                End Select

        End Select
        Exit Sub
ErrorHandler:
    End Sub

#Region "RECEIVED EVENTS"

    ''' <summary>
    ''' In Sound Mode a button plays channel button + offset, so with offset 20 button 4 is channel
    ''' 24. In bank 7 (offset 60), buttons 5 to 10 would give 65 to 70 and are ignored. In Preset
    ''' Mode only the press acts.
    ''' </summary>
    Public Sub Rackshot_LCDButtons(ByVal button_number As Short, ByVal updown As Short)
        Select Case JLC_SystemMode
            Case 1
                If button_number + JLC_ChannelOffset > 64 Then Exit Sub

                Select Case updown
                    Case 0
                        PlayButtonPressed(button_number + JLC_ChannelOffset)
                    Case 1
                        PlayButtonReleased(button_number + JLC_ChannelOffset)
                End Select

            Case 2
                Select Case updown
                    Case 0
                        ' The list needs at least offset + button entries. With offset 10 and
                        ' button 3 it must hold 13 presets, and index 12 is then selected.
                        If MainForm.lstPresets.Items.Count < JLC_PresetOffset + button_number Then

                        Else
                            MainForm.lstPresets.SelectedIndex = JLC_PresetOffset + button_number - 1
                            ' The remote returns to Sound Mode, and its offsets reset to 0, before
                            ' the chosen preset is loaded.
                            ReturnToPlayMode()
                            SelectPresetFromList()
                        End If
                    Case 1

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Bank keys 1 to 7 in Sound Mode select offsets 0 to 60, and keys 1 to 8 in Preset Mode select
    ''' offsets 0 to 70. On every press the old bank's LED goes off, the new key is lit, and the
    ''' LCDs are rewritten after a 100 ms wait.
    ''' </summary>
    Public Sub Rackshot_BankButtons(ByVal button_number As Short, ByVal updown As Short)
        Select Case JLC_SystemMode
            Case 1
                Select Case updown
                    Case 0
                        Select Case button_number
                            Case 1
                                ' This must run before the offset changes, because it turns off
                                ' the LED of the bank selected at that moment.
                                ClearCurrentBankLEDPlayMode()
                                ' The new offset is passed in so that indicators for channels
                                ' leaving the display are reset before the new names appear.
                                CheckInvalidLCDBlinkState(0)
                                JLC_ChannelOffset = 0
                                Button_LEDs_BankKeys(1, True)
                            Case 2
                                ClearCurrentBankLEDPlayMode()
                                CheckInvalidLCDBlinkState(10)
                                JLC_ChannelOffset = 10
                                Button_LEDs_BankKeys(2, True)
                            Case 3
                                ClearCurrentBankLEDPlayMode()

                                CheckInvalidLCDBlinkState(20)
                                JLC_ChannelOffset = 20
                                Button_LEDs_BankKeys(3, True)
                            Case 4
                                ClearCurrentBankLEDPlayMode()
                                CheckInvalidLCDBlinkState(30)
                                JLC_ChannelOffset = 30
                                Button_LEDs_BankKeys(4, True)
                            Case 5
                                ClearCurrentBankLEDPlayMode()

                                CheckInvalidLCDBlinkState(40)
                                JLC_ChannelOffset = 40
                                Button_LEDs_BankKeys(5, True)
                            Case 6
                                ClearCurrentBankLEDPlayMode()

                                CheckInvalidLCDBlinkState(50)
                                JLC_ChannelOffset = 50
                                Button_LEDs_BankKeys(6, True)
                            Case 7
                                ClearCurrentBankLEDPlayMode()
                                CheckInvalidLCDBlinkState(60)
                                JLC_ChannelOffset = 60
                                Button_LEDs_BankKeys(7, True)

                        End Select
                        ' Bank key 8 in Sound Mode matches no case, so it only rewrites the names
                        ' of the bank already shown.
                        Wait(100)
                        ' Bank 7 covers only channels 61 to 64, so four names are sent and LCDs 5
                        ' to 10 are blanked.
                        If JLC_ChannelOffset = 60 Then
                            SendSoundnameRange(JLC_ChannelOffset + 1, JLC_ChannelOffset + 4)
                            ClearDisplayRange(5, 10)
                        Else
                            SendSoundnameRange(JLC_ChannelOffset + 1, JLC_ChannelOffset + 10)
                        End If
                    Case 1

                End Select

            Case 2
                Select Case updown
                    Case 0
                        Select Case button_number
                            Case 1
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 0
                                Button_LEDs_BankKeys(1, True)
                            Case 2
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 10
                                Button_LEDs_BankKeys(2, True)
                            Case 3
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 20
                                Button_LEDs_BankKeys(3, True)
                            Case 4
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 30
                                Button_LEDs_BankKeys(4, True)
                            Case 5
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 40
                                Button_LEDs_BankKeys(5, True)
                            Case 6
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 50
                                Button_LEDs_BankKeys(6, True)
                            Case 7
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 60
                                Button_LEDs_BankKeys(7, True)
                            Case 8
                                ClearCurrentBankLEDPresetMode()
                                JLC_PresetOffset = 70
                                Button_LEDs_BankKeys(8, True)

                        End Select
                        Wait(100)
                        ' Shows presets offset + 1 to offset + 10 on LCDs 1 to 10.
                        SendPresetnames()
                    Case 1

                End Select
        End Select
    End Sub


    ''' <summary>
    ''' A press lights the key's LED and a release turns it off. Key 1 is previous preset, or a
    ''' panic stop of channels 1 to 64 while shift is held. Key 2 is next preset. Key 3 switches
    ''' between Sound Mode and Preset Mode.
    ''' </summary>
    Public Sub Rackshot_FKeys(ByVal button_number As Short, ByVal updown As Short)
        Select Case JLC_SystemMode
            Case 1
                Select Case updown
                    Case 0
                        Select Case button_number
                            Case 1      'PANIC
                                Button_LEDs_FKeys(1, True)
                                ' After a panic stop the shift state is cleared here as well as
                                ' its LED, so the next press of key 1 goes back to previous preset
                                ' until shift is pressed again.
                                If JLC_ShiftKey_Pressed = True Then
                                    PanicStop(1, 64)
                                    Button_LEDs_FKeys(1, False)
                                    Button_LEDs_ShiftKey(False)
                                    JLC_ShiftKey_Pressed = False
                                Else
                                    Previous_Preset()
                                End If

                            Case 2
                                Button_LEDs_FKeys(2, True)
                                If JLC_ShiftKey_Pressed = True Then

                                Else
                                    Next_Preset()
                                End If

                            Case 3
                                Button_LEDs_FKeys(3, True)
                                ' This turns off the sound bank LED while the channel offset is
                                ' still set. Bank key 1 is then lit for the preset display, which
                                ' SendPresetnames fills from the current JLC_PresetOffset.
                                ClearCurrentBankLEDPlayMode()
                                Button_LEDs_BankKeys(1, True)
                                JLC_SystemMode = 2
                                ' Colour pair 6,6 marks Preset Mode on all ten LCDs, and
                                ' ReturnToPlayMode restores 1,1.
                                SetAllLCDColors(6, 6)
                                SendPresetnames()

                            Case 4
                                Button_LEDs_FKeys(4, True)

                        End Select

                    Case 1
                        Select Case button_number
                            Case 1
                                Button_LEDs_FKeys(1, False)
                            Case 2
                                Button_LEDs_FKeys(2, False)
                            Case 3
                                Button_LEDs_FKeys(3, False)
                            Case 4
                                Button_LEDs_FKeys(4, False)
                        End Select

                End Select

            Case 2
                Select Case updown
                    Case 0
                        Select Case button_number
                            Case 1
                                Button_LEDs_FKeys(1, True)
                            Case 2
                                Button_LEDs_FKeys(2, True)
                            Case 3
                                ' ReturnToPlayMode turns the key 3 LED off itself, so the release
                                ' case for key 3 below has nothing to do.
                                ReturnToPlayMode()
                            Case 4
                                Button_LEDs_FKeys(4, True)

                        End Select

                    Case 1
                        Select Case button_number
                            Case 1
                                Button_LEDs_FKeys(1, False)
                            Case 2
                                Button_LEDs_FKeys(2, False)
                            Case 3

                            Case 4
                                Button_LEDs_FKeys(4, False)
                        End Select

                End Select

        End Select

    End Sub


    ''' <summary>
    ''' Shift is tracked only in Sound Mode, where it is held from press to release. In Preset Mode
    ''' the key does nothing.
    ''' </summary>
    Public Sub Rackshot_ShiftKey(ByVal updown As Short)
        Select Case JLC_SystemMode
            Case 1
                Select Case updown
                    Case 0
                        Button_LEDs_ShiftKey(True)
                        JLC_ShiftKey_Pressed = True
                    Case 1
                        Button_LEDs_ShiftKey(False)
                        JLC_ShiftKey_Pressed = False

                End Select
            Case 2

        End Select
    End Sub

    ''' <summary>
    ''' The encoder push sets the same shift flag as the shift key, in any mode and without touching
    ''' the shift LED.
    ''' </summary>
    Public Sub Rackshot_EncoderPushSwitch(ByVal updown As Short)
        Select Case updown
            Case 0
                JLC_ShiftKey_Pressed = True
            Case 1
                JLC_ShiftKey_Pressed = False
        End Select
    End Sub

#End Region


#Region "RACKSHOT FUNCTIONS"

    ''' <summary>
    ''' Every builder below writes the same three leading bytes and a command byte, fills its
    ''' arguments, ends with &amp;HF7, and passes JLC_Send_Buffer the exact number of bytes it
    ''' wrote.
    ''' </summary>
    Public Sub Rackshot_IDRequest()
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H8
        JLC_SendBuffer(4) = &HF7

        JLC_Send_Buffer(5)
    End Sub

    Public Sub Rackshot_LocalOff()
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H5
        JLC_SendBuffer(4) = &H1
        JLC_SendBuffer(5) = &HF7

        JLC_Send_Buffer(6)
    End Sub

    Public Sub Rackshot_HostMode()
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &HF
        JLC_SendBuffer(4) = &H55
        JLC_SendBuffer(5) = &HAA
        JLC_SendBuffer(6) = &H0
        JLC_SendBuffer(7) = &HF7

        JLC_Send_Buffer(8)
    End Sub

    ''' <summary>
    ''' Byte 4 is 0 and byte 5 is &amp;H9 here, while Rackshot_InverseSelect sends an LCD index with
    ''' &amp;H8. True sends three &amp;H3F bytes and False sends three zeros. The 100 ms wait spaces
    ''' this command from the ones that follow.
    ''' </summary>
    Public Sub Rackshot_GlobalInverseSelect(ByVal status As Boolean)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = &H0
        JLC_SendBuffer(5) = &H9

        Select Case status
            Case False
                JLC_SendBuffer(6) = &H0
                JLC_SendBuffer(7) = &H0
                JLC_SendBuffer(8) = &H0

            Case True
                JLC_SendBuffer(6) = &H3F
                JLC_SendBuffer(7) = &H3F
                JLC_SendBuffer(8) = &H3F

        End Select

        JLC_SendBuffer(9) = &HF7

        JLC_Send_Buffer(10)
        Wait(100)
    End Sub

    Public Sub Rackshot_InverseSelect(ByVal number As Byte, ByVal status As Boolean)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        ' LCDs 1 to 10 are sent as 0 to 9. A number of 0 gives -1, which raises an overflow when
        ' stored in a Byte.
        JLC_SendBuffer(4) = number - 1
        JLC_SendBuffer(5) = &H8

        Select Case status
            Case False
                JLC_SendBuffer(6) = &H0
                JLC_SendBuffer(7) = &H0
                JLC_SendBuffer(8) = &H0

            Case True
                JLC_SendBuffer(6) = &H3F
                JLC_SendBuffer(7) = &H3F
                JLC_SendBuffer(8) = &H3F

        End Select

        JLC_SendBuffer(9) = &HF7

        JLC_Send_Buffer(10)
    End Sub

    Public Sub Button_LEDs_BankKeys(ByVal number As Byte, ByVal status As Boolean)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H3
        ' The LED address matches the key code that the dispatcher receives: bank 1 gives &H28 =
        ' 40, inside the dispatcher's range 40 to 47. True sends 0 and False sends 1.
        JLC_SendBuffer(4) = &H27 + number

        If status = True Then
            JLC_SendBuffer(5) = &H0

        Else
            JLC_SendBuffer(5) = &H1

        End If

        JLC_SendBuffer(6) = &HF7

        JLC_Send_Buffer(7)
    End Sub

    Public Sub Button_LEDs_FKeys(ByVal number As Byte, ByVal status As Boolean)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H3
        ' Key 1 gives &H32 = 50, the same code the dispatcher maps to function key 1.
        JLC_SendBuffer(4) = &H31 + number

        If status = True Then
            JLC_SendBuffer(5) = &H0

        Else
            JLC_SendBuffer(5) = &H1

        End If

        JLC_SendBuffer(6) = &HF7

        JLC_Send_Buffer(7)
    End Sub

    Public Sub Button_LEDs_ShiftKey(ByVal status As Boolean)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H3
        ' &H36 is 54, the dispatcher's shift key code.
        JLC_SendBuffer(4) = &H36
        If status = True Then
            JLC_SendBuffer(5) = &H0

        Else
            JLC_SendBuffer(5) = &H1

        End If

        JLC_SendBuffer(6) = &HF7

        JLC_Send_Buffer(7)

    End Sub

    ''' <summary>
    ''' color1 goes into the high nibble and color2 into the low nibble, so the pair 4,5 sends
    ''' &amp;H45 and 0,1 sends &amp;H01. A value above 7 matches no case and leaves that nibble at
    ''' 0. LCD numbers outside 1 to 10 send nothing.
    ''' </summary>
    Public Sub Button_LEDs_Color(ByVal number As Short, ByVal color1 As Byte, ByVal color2 As Byte)
        If number < 1 Or number > 10 Then Exit Sub

        Dim c1 As Byte

        Select Case color1
            Case 0
                c1 = &H0
            Case 1
                c1 = &H10
            Case 2
                c1 = &H20
            Case 3
                c1 = &H30
            Case 4
                c1 = &H40
            Case 5
                c1 = &H50
            Case 6
                c1 = &H60
            Case 7
                c1 = &H70
        End Select

        Dim c2 As Byte

        Select Case color2
            Case 0
                c2 = &H0
            Case 1
                c2 = &H1
            Case 2
                c2 = &H2
            Case 3
                c2 = &H3
            Case 4
                c2 = &H4
            Case 5
                c2 = &H5
            Case 6
                c2 = &H6
            Case 7
                c2 = &H7
        End Select


        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = number - 1
        JLC_SendBuffer(5) = &H0
        JLC_SendBuffer(6) = c1 + c2
        JLC_SendBuffer(7) = &HF7

        JLC_Send_Buffer(8)
    End Sub

    ''' <summary>
    ''' The value is sent unchanged, and activation passes 5.
    ''' </summary>
    Public Sub BlinkRateDivider(ByVal blinkrate As Byte)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &HE
        JLC_SendBuffer(4) = blinkrate
        JLC_SendBuffer(5) = &HF7

        JLC_Send_Buffer(6)
    End Sub


    Public Sub SetScreenDefinition_3LineMode(ByVal number As Byte)
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = number - 1
        JLC_SendBuffer(5) = &H1
        JLC_SendBuffer(6) = &H0
        JLC_SendBuffer(7) = &HF7

        JLC_Send_Buffer(8)


    End Sub

    ''' <summary>
    ''' Text must be exactly 18 characters, filling the LCD's three lines of six; any other length
    ''' sends nothing. center True is sent as 0 and False as 1. Each character goes out as its Asc
    ''' code, so callers replace codes 128 to 255 first.
    ''' </summary>
    Public Sub FullScreenData(ByVal number As Short, ByVal text As String, ByVal center As Boolean)
        If number < 1 Or number > 10 Then Exit Sub
        If text.Length <> 18 Then Exit Sub

        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = number - 1
        JLC_SendBuffer(5) = &H2
        If center = True Then
            JLC_SendBuffer(6) = &H0
        Else
            JLC_SendBuffer(6) = &H1
        End If

        For i As Integer = 0 To 17
            JLC_SendBuffer(7 + i) = Asc(text.Substring(i, 1))
        Next

        JLC_SendBuffer(25) = &HF7


        ' 26 bytes are sent: 7 header and argument bytes, 18 characters, then the terminator. The
        ' 30 ms wait spaces consecutive LCD writes.
        JLC_Send_Buffer(26)
        Wait(30)

    End Sub

    ''' <summary>
    ''' This writes one six-character line, and any other length sends nothing. Byte 6 is 4 + line.
    ''' Codes 32 to 127 pass through unchanged. Codes 128 to 255 set that position's bit in the
    ''' overflow byte through SetBitInByte; seven listed codes become 0 to 6 and the rest become 7.
    ''' </summary>
    Public Sub SetScreenData(ByVal lcdnumber As Short, ByVal line As Byte, ByVal text As String, ByVal center As Boolean)

        Dim current_char As Byte
        Dim OverflowByte As Byte = &H0
        Dim send_char As Byte

        If lcdnumber < 1 Or lcdnumber > 10 Then Exit Sub
        If text.Length <> 6 Then Exit Sub

        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = lcdnumber - 1
        JLC_SendBuffer(5) = &H3
        JLC_SendBuffer(6) = &H4 + line

        'OVERFLOW BYTE

        For i As Byte = 0 To 5
            current_char = Asc(text.Substring(i, 1))
            ' A code below 32 matches neither branch, so send_char keeps the previous character's
            ' value, or 0 for the first character.
            If current_char >= 32 And current_char <= 127 Then
                send_char = current_char
            ElseIf current_char >= 128 And current_char <= 255 Then
                OverflowByte = SetBitInByte(OverflowByte, i)
                Select Case current_char
                    Case 196
                        send_char = &H0
                    Case 214
                        send_char = &H1
                    Case 220
                        send_char = &H2
                    Case 228
                        send_char = &H3
                    Case 246
                        send_char = &H4
                    Case 252
                        send_char = &H5
                    Case 223
                        send_char = &H6
                    Case Else
                        send_char = &H7
                End Select
            End If
            JLC_SendBuffer(8 + i) = send_char
        Next
        ' The overflow byte is stored only after the loop, because bits for all six positions are
        ' gathered first.
        JLC_SendBuffer(7) = OverflowByte
        JLC_SendBuffer(14) = &HF7

        JLC_Send_Buffer(15)
        Wait(30)
    End Sub


    ''' <summary>
    ''' Sends the eight JLC_SpriteData bytes with byte 4 fixed at 0, so callers must fill the array
    ''' first.
    ''' </summary>
    Public Sub SpriteData()
        JLC_SendBuffer(0) = &HF0
        JLC_SendBuffer(1) = &H15
        JLC_SendBuffer(2) = &H2C
        JLC_SendBuffer(3) = &H4
        JLC_SendBuffer(4) = &H0
        JLC_SendBuffer(5) = &H4
        JLC_SendBuffer(6) = JLC_SpriteData(0)
        JLC_SendBuffer(7) = JLC_SpriteData(1)
        JLC_SendBuffer(8) = JLC_SpriteData(2)
        JLC_SendBuffer(9) = JLC_SpriteData(3)
        JLC_SendBuffer(10) = JLC_SpriteData(4)
        JLC_SendBuffer(11) = JLC_SpriteData(5)
        JLC_SendBuffer(12) = JLC_SpriteData(6)
        JLC_SendBuffer(13) = JLC_SpriteData(7)
        JLC_SendBuffer(14) = &HF7

        JLC_Send_Buffer(15)
    End Sub

    ''' <summary>
    ''' This acts only in Sound Mode, and startchannel must lie in the displayed bank, offset + 1 to
    ''' offset + 10. With offset 20, (21,30) is sent and (1,10) is ignored. endchannel is not
    ''' checked here, but SendSoundname drops channels outside the bank.
    ''' </summary>
    Public Sub SendSoundnameRange(ByVal startchannel As Short, ByVal endchannel As Short)
        If JLC_SystemMode <> 1 Then Exit Sub
        If startchannel <= JLC_ChannelOffset Or startchannel > JLC_ChannelOffset + 10 Then Exit Sub

        Dim soundname As String

        For i As Int16 = startchannel To endchannel
            ' With the info text option, the raw Info text is sent. Otherwise a caption channel
            ' uses its selected file-list entry, and any other channel uses the loaded file name
            ' from ExtractFilename.
            If Preferences.chkJLCUseInfoText.Checked = True Then
                SendSoundname(i, Preset_TempBuffer.Info(i))
            Else
                If Preset_TempBuffer.IsCaption(i) Then
                    soundname = Preset_TempBuffer.ChannelFileList_FilePath(i, Preset_TempBuffer.PathlistIndex(i))
                Else
                    soundname = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(i), False)
                End If
                SendSoundname(i, soundname)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks the part of the name to show, adds an optional "channel:" prefix, fits the result to
    ''' 18 characters for the three six-character lines, replaces high codes with "?", and writes it
    ''' to LCD channel - offset.
    ''' </summary>
    Public Sub SendSoundname(ByVal channel As Short, ByVal soundname As String)
        Dim minusindex As Integer = 0

        If JLC_SystemMode <> 1 Then Exit Sub
        If channel <= JLC_ChannelOffset Or channel > JLC_ChannelOffset + 10 Then Exit Sub

        If Preferences.chkJLCArtistnameOnly.Checked = True And Preferences.chkJLCUseInfoText.Checked = False Then
            'Extract artistname from soundname
            If soundname.Contains("-") Then
                minusindex = soundname.IndexOf("-")
                ' Expects "Artist - Title"; blanks beside the first hyphen are dropped.
                ' "Artist - Title" has the hyphen at 7, giving "Artist" and
                ' "Title". The artist option wins over the title option, and GoTo
                ' skips AbbreviateSoundname.
                soundname = soundname.Substring(0, minusindex).TrimEnd(" "c)
                If Preferences.chkJLCAbbreviateNames.Checked = True Then
                    soundname = soundname.Replace(" ", "")
                End If
                GoTo SendText
            End If
        End If

        ' This applies only when the artist branch did not run. It keeps the text after the first
        ' hyphen with leading blanks trimmed.
        If Preferences.chkJLCSongtitleOnly.Checked = True And Preferences.chkJLCUseInfoText.Checked = False Then
            'Extract songtitle from soundname
            If soundname.Contains("-") Then
                minusindex = soundname.IndexOf("-")
                soundname = soundname.Substring(minusindex + 1).TrimStart(" "c)
                If Preferences.chkJLCAbbreviateNames.Checked = True Then
                    soundname = soundname.Replace(" ", "")
                End If
                GoTo SendText
            End If
        End If

        ' This is reached only when neither split applied. AbbreviateSoundname returns a name
        ' without a hyphen unchanged.
        If Preferences.chkJLCAbbreviateNames.Checked = True And Preferences.chkJLCUseInfoText.Checked = False Then
            soundname = AbbreviateSoundname(soundname)
        End If

SendText:
        ' Channel 12 gets the prefix "12:" before the fitting below, so the prefix uses up display
        ' characters.
        If Preferences.chkJLCDisplayChannelnumbers.Checked = True Then
            soundname = soundname.Insert(0, CStr(channel) + ":")
        End If

        'Remove blanks when text is to long
        If soundname.Length > 6 Then
            If soundname.Substring(6, 1) = " " Then
                soundname = soundname.Remove(6, 1)
            End If

        End If
        If soundname.Length > 12 Then
            If soundname.Substring(12, 1) = " " Then
                soundname = soundname.Remove(12, 1)
            End If

        End If

        ' Truncating and then padding always gives the exact 18 characters that FullScreenData
        ' requires.
        If soundname.Length > 18 Then
            soundname = soundname.Substring(0, 18)
        End If

        If soundname.Length < 18 Then
            soundname = soundname + Space(18 - soundname.Length)
        End If

        soundname = ConvertHighASCIICharacters(soundname)
        ' With offset 30, channel 34 is written to LCD 4.
        FullScreenData(channel - JLC_ChannelOffset, soundname, False)
    End Sub


    ''' <summary>
    ''' The text sits between 6 and 7 blanks and is sent centred. The total is 18 only when the text
    ''' has five characters, such as "01:23"; any other length is dropped by FullScreenData.
    ''' </summary>
    Public Sub SendCountdown(ByVal channel As Short, ByVal text As String)
        If JLC_SystemMode <> 1 Then Exit Sub
        If channel <= JLC_ChannelOffset Or channel > JLC_ChannelOffset + 10 Then Exit Sub

        Dim displaytext As String = Space(6)

        displaytext = displaytext + text

        displaytext = displaytext + Space(7)

        FullScreenData(channel - JLC_ChannelOffset, displaytext, True)

    End Sub

    ''' <summary>
    ''' Writes 18 blanks to each LCD in the range. Numbers outside 1 to 10 are skipped by
    ''' FullScreenData.
    ''' </summary>
    Public Sub ClearDisplayRange(ByVal start_lcd As Short, ByVal end_lcd As Short)
        For i As Short = start_lcd To end_lcd
            Dim spacetext As String = Space(18)
            FullScreenData(i, spacetext, False)
        Next
    End Sub

    ''' <summary>
    ''' Turns off the bank key LED for the current channel offset. An offset that is not a multiple
    ''' of 10 from 0 to 60 sends nothing.
    ''' </summary>
    Public Sub ClearCurrentBankLEDPlayMode()
        Select Case JLC_ChannelOffset
            Case 0
                Button_LEDs_BankKeys(1, False)
            Case 10
                Button_LEDs_BankKeys(2, False)
            Case 20
                Button_LEDs_BankKeys(3, False)
            Case 30
                Button_LEDs_BankKeys(4, False)
            Case 40
                Button_LEDs_BankKeys(5, False)
            Case 50
                Button_LEDs_BankKeys(6, False)
            Case 60
                Button_LEDs_BankKeys(7, False)
        End Select
    End Sub

    ''' <summary>
    ''' Same as the play-mode version, but it uses the preset offset, which can also be 70 (bank key
    ''' 8).
    ''' </summary>
    Public Sub ClearCurrentBankLEDPresetMode()
        Select Case JLC_PresetOffset
            Case 0
                Button_LEDs_BankKeys(1, False)
            Case 10
                Button_LEDs_BankKeys(2, False)
            Case 20
                Button_LEDs_BankKeys(3, False)
            Case 30
                Button_LEDs_BankKeys(4, False)
            Case 40
                Button_LEDs_BankKeys(5, False)
            Case 50
                Button_LEDs_BankKeys(6, False)
            Case 60
                Button_LEDs_BankKeys(7, False)
            Case 70
                Button_LEDs_BankKeys(8, False)
        End Select
    End Sub

    Public Sub SetAllLCDColors(ByVal color1 As Byte, ByVal color2 As Byte)
        For i As Byte = 1 To 10
            Button_LEDs_Color(i, color1, color2)
        Next
    End Sub

    ''' <summary>
    ''' Sends the play colour once per play state, and only for a channel inside the displayed bank.
    ''' With offset 10, channel 13 goes to LCD 3. The blink option picks pair 0,1 instead of 1,1.
    ''' channel must be 0 to 64 to index the flag arrays.
    ''' </summary>
    Public Sub SetIndicator_Play(ByVal channel As Short)
        If JLC_SystemMode <> 1 Then Exit Sub
        '---CALLED AT PlayChannel_Master()---
        If JLC_PlayIndicatorSet(channel) = False Then
            If channel > JLC_ChannelOffset And channel <= JLC_ChannelOffset + 10 Then
                If Preferences.chkJLCBlinkWhilePlay.Checked = True Then
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 0, 1)
                Else
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 1, 1)
                End If

                JLC_PlayIndicatorSet(channel) = True
                JLC_PauseIndicatorSet(channel) = False
                JLC_EndIndicatorSet(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as SetIndicator_Play with pairs 4,5 or 5,5. It sets the pause flag and clears
    ''' the other two.
    ''' </summary>
    Public Sub SetIndicator_Pause(ByVal channel As Short)
        If JLC_SystemMode <> 1 Then Exit Sub
        '---CALLED AT Pause_Master()---
        If JLC_PauseIndicatorSet(channel) = False Then
            If channel > JLC_ChannelOffset And channel <= JLC_ChannelOffset + 10 Then
                If Preferences.chkJLCBlinkWhilePlay.Checked = True Then
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 4, 5)
                Else
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 5, 5)
                End If
                JLC_PauseIndicatorSet(channel) = True
                JLC_PlayIndicatorSet(channel) = False
                JLC_EndIndicatorSet(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern with pairs 2,3 or 3,3. It sets the end flag and clears the other two.
    ''' </summary>
    Public Sub SetIndicator_End(ByVal channel As Short)
        If JLC_SystemMode <> 1 Then Exit Sub
        'CALLED FROM TIMER PlayTimer_Tick()
        If JLC_EndIndicatorSet(channel) = False Then
            If channel > JLC_ChannelOffset And channel <= JLC_ChannelOffset + 10 Then
                If Preferences.chkJLCBlinkWhilePlay.Checked = True Then
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 2, 3)
                Else
                    Button_LEDs_Color(channel - JLC_ChannelOffset, 3, 3)
                End If
                JLC_EndIndicatorSet(channel) = True
                JLC_PauseIndicatorSet(channel) = False
                JLC_PlayIndicatorSet(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This acts only when ADJS_ChannelIsStopped reports the channel stopped. It resends 1,1
    ''' regardless of the current flags.
    ''' </summary>
    Public Sub SetIndicator_Neutral(ByVal channel As Short)    'Sets the LEDs to green without blink
        If JLC_SystemMode <> 1 Then Exit Sub
        '---CALLED AT PanicStop()---
        If ADJS_ChannelIsStopped(channel) = True Then
            If channel > JLC_ChannelOffset And channel <= JLC_ChannelOffset + 10 Then
                Button_LEDs_Color(channel - JLC_ChannelOffset, 1, 1)
                JLC_PlayIndicatorSet(channel) = False
                JLC_EndIndicatorSet(channel) = False
                JLC_PauseIndicatorSet(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any channel with a flag set outside the new bank has its LED position reset to 1,1 and its
    ''' flags cleared. The position is the channel within its own bank, so channel 13 resets LED 3
    ''' and channel 20 resets LED 10. For example, channel 13 playing when bank 1 is chosen resets
    ''' LED 3.
    ''' </summary>
    Public Sub CheckInvalidLCDBlinkState(ByVal channeloffset As Short)
        If JLC_SystemMode <> 1 Then Exit Sub

        For i As Short = 1 To 64
            If JLC_PlayIndicatorSet(i) = True Or JLC_PauseIndicatorSet(i) = True Or JLC_EndIndicatorSet(i) = True Then
                If i <= channeloffset Or i > channeloffset + 10 Then
                    Select Case i
                        Case 1 To 10
                            Button_LEDs_Color(i, 1, 1)
                        Case 11 To 20
                            Button_LEDs_Color(i - 10, 1, 1)
                        Case 21 To 30
                            Button_LEDs_Color(i - 20, 1, 1)
                        Case 31 To 40
                            Button_LEDs_Color(i - 30, 1, 1)
                        Case 41 To 50
                            Button_LEDs_Color(i - 40, 1, 1)
                        Case 51 To 60
                            Button_LEDs_Color(i - 50, 1, 1)
                        Case 61 To 64
                            Button_LEDs_Color(i - 60, 1, 1)

                    End Select
                    JLC_PlayIndicatorSet(i) = False
                    JLC_PauseIndicatorSet(i) = False
                    JLC_EndIndicatorSet(i) = False
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Joins the blank-free artist, cut to eight characters, and the blank-free title with "-",
    ''' capped at 18. For example, "Artist Name - Song Title" becomes "ArtistNa-SongTitle", exactly
    ''' 18 characters. A name without a hyphen is returned unchanged.
    ''' </summary>
    Public Function AbbreviateSoundname(ByVal soundname As String) As String
        On Error GoTo ErrorHandler

        If soundname.Contains("-") = False Then
            Return soundname
        End If

        Dim Abbrev As String = ""


        Dim artist As String = ""
        Dim title As String = ""
        Dim minusindex As Integer = 0

        minusindex = soundname.IndexOf("-")
        artist = soundname.Substring(0, minusindex)
        title = soundname.Substring(minusindex + 1)


        'Remove all blanks in artistname and songtitle
        artist = artist.Replace(" ", "")
        title = title.Replace(" ", "")

        If artist.Length < 8 Then
            Abbrev = artist & "-"
        Else
            Abbrev = artist.Substring(0, 8) & "-"
        End If

        Abbrev = Abbrev & title

        If Abbrev.Length >= 18 Then
            Abbrev = Abbrev.Substring(0, 18)
        End If

        'Now we got a soundname of at most 18 characters
ErrorHandler:
        ' Normal flow falls through this label.
        Return Abbrev
    End Function

    ''' <summary>
    ''' This acts only in Preset Mode. Presets offset + 1 to offset + 10 go to LCDs 1 to 10. A name
    ''' of "-" is shown blank, and the same blank removal at 6 and 12 and the 18-character fitting
    ''' as in SendSoundname apply, without a channel prefix.
    ''' </summary>
    Public Sub SendPresetnames()
        If JLC_SystemMode <> 2 Then Exit Sub
        Dim name As String = ""

        For i As Short = 1 To 10
            name = Preset(i + JLC_PresetOffset).Name
            If name = "-" Then
                name = ""
            End If

            'Remove blanks when text is to long
            If name.Length > 6 Then
                If name.Substring(6, 1) = " " Then
                    name = name.Remove(6, 1)
                End If

            End If
            If name.Length > 12 Then
                If name.Substring(12, 1) = " " Then
                    name = name.Remove(12, 1)
                End If

            End If

            If name.Length > 18 Then
                name = name.Substring(0, 18)
            End If

            If name.Length < 18 Then
                name = name + Space(18 - name.Length)
            End If

            name = ConvertHighASCIICharacters(name)
            FullScreenData(i, name, False)

        Next
    End Sub

    ''' <summary>
    ''' Replaces every Chr(128) to Chr(255) with "?", so Asc in FullScreenData sends only codes
    ''' below 128 for these characters.
    ''' </summary>
    Public Function ConvertHighASCIICharacters(ByVal text As String) As String
        For i As Integer = 128 To 255
            text = text.Replace(Chr(i), "?"c)
        Next
        Return text
    End Function

    ''' <summary>
    ''' The mode is set to 1 and the channel offset to 0 before SendSoundnameRange, because that
    ''' routine exits in any other mode or when channel 1 is outside the bank. The preset offset is
    ''' reset too, so the next entry into Preset Mode starts at bank 1.
    ''' </summary>
    Public Sub ReturnToPlayMode()
        JLC_SystemMode = 1
        SetAllLCDColors(1, 1)
        JLC_ChannelOffset = 0
        SendSoundnameRange(1, 10)
        JLC_PresetOffset = 0
        Button_LEDs_BankKeys(1, True)
        For i As Byte = 2 To 8
            Button_LEDs_BankKeys(i, False)
        Next
        Button_LEDs_FKeys(3, False)
        For i As Integer = 1 To 64
            JLC_PlayIndicatorSet(i) = False
            JLC_PauseIndicatorSet(i) = False
            JLC_EndIndicatorSet(i) = False
        Next
        Wait(100)
    End Sub


    ''' <summary>
    ''' Sends one sprite message for each code from 0 to 127, all with the same seven pattern bytes.
    ''' </summary>
    Public Sub DefineASCIISprites()

        For i As Byte = 0 To 127
            JLC_SpriteData(0) = i
            JLC_SpriteData(1) = &B10001
            JLC_SpriteData(2) = &B0
            JLC_SpriteData(3) = &B1010
            JLC_SpriteData(4) = &B100
            JLC_SpriteData(5) = &B1010
            JLC_SpriteData(6) = &B0
            JLC_SpriteData(7) = &B10001
            SpriteData()
        Next


    End Sub


#End Region

End Module
