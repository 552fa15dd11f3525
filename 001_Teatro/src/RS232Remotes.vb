''' <summary>
''' The RS-232 remotes on MainForm.COMPort1: TR-1 (EA-9710 console), TR-2 (EA-408 display with
''' GCK-972 keys) and TR-3 (GTT70A touch display). Commands for the TR-1, TR-2 and the TD-1 display
''' go through the send queue, which Main.Com1TimerTick empties one entry per tick while CTS is
''' high. The TR-3 is written to directly by GTT70ADisplay.
''' </summary>
Module RS232Remotes

    Public Const ESC As String = ChrW(27)

    ''' <summary>
    ''' "TR-1", "TR-2" or "TR-3" while a remote is active, otherwise "". ComModeVar holds the same
    ''' as 1, 2 or 3, and 0 when no remote is active.
    ''' </summary>
    Public ComMode As String = ""
    Public ComModeVar As Integer = 0

    ''' <summary>
    ''' A ring of 500 slots, and an empty string marks a free slot. ComDelay(i) is the wait in
    ''' milliseconds after slot i has been sent. FillComQueue writes at ComQueueWritePointer and
    ''' drops the command when that slot is still taken, so a full ring keeps its order.
    ''' </summary>
    Public ComQueue(499) As String
    Public ComDelay(499) As Integer
    Public ComQueueReadPointer As Integer = 0
    Public ComQueueWritePointer As Integer = 0
    Public ComWaitTime As Integer = 0

    ''' <summary>
    ''' Set by COMPort1_DataReceived. TR-1: ComValue1 is the key code. TR-2: ComValue1 is the key
    ''' code (bits 0 to 6) and ComValue2 is 1 for a press and 0 for a release (bit 7 set).
    ''' </summary>
    Public ComByteReceived As Boolean = False
    Public ComValue1 As Integer = 0
    Public ComValue2 As Integer = 0

    ''' <summary>
    ''' Bytes from the TR-3 not yet dispatched. A reply is 252, the command, the data length (high
    ''' byte first) and the data.
    ''' </summary>
    Public TR3ReceiveBuffer As New List(Of Byte)
    Public TR3Detected As Boolean = False
    ''' <summary>
    ''' Tick count of the last reply from the TR-3. Com1TimerTick sets the remote offline 3000 ms
    ''' after it.
    ''' </summary>
    Public TR3DetectedTimeout As Integer = 0

    ''' <summary>
    ''' Mono never raises SerialPort.DataReceived, so there the Com1Timer and Com2Timer ticks hand the
    ''' waiting bytes to the DataReceived handlers. Where the event is raised, only it reads.
    ''' </summary>
    Public ReadOnly DataReceivedByTimer As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Private TRPortName As String = "COM1"
    Private TR3ProbeTime As Integer = 0
    Private TR3Dispatching As Boolean = False

#Region "Send Queue"

    Public Sub FillComQueue(ByVal text As String, Optional ByVal delay As Integer = 0)
        ' An empty entry would read as a free slot and stop the reader, so it is not queued.
        If text = "" Then Exit Sub
        If ComQueue(ComQueueWritePointer) <> "" Then Exit Sub
        ComQueue(ComQueueWritePointer) = text
        ComDelay(ComQueueWritePointer) = delay
        ComQueueWritePointer += 1
        If ComQueueWritePointer = 500 Then ComQueueWritePointer = 0
    End Sub

    Public Sub ResetComQueue()
        For i As Integer = 0 To 499
            ComQueue(i) = ""
            ComDelay(i) = 0
        Next
        ComQueueReadPointer = 0
        ComQueueWritePointer = 0
        ComWaitTime = 0
    End Sub

#End Region

#Region "Serial Port"

    ''' <summary>
    ''' Opens COMPort1 with 8 data bits, no parity and one stop bit. Characters are written in the
    ''' ANSI code page that Chr uses, so Chr(254) goes out as byte 254. Raises when the port is
    ''' already open or missing.
    ''' </summary>
    Public Sub COMPort1_Open(ByVal portName As String, ByVal baudRate As Integer)
        If MainForm.COMPort1.IsOpen Then Throw New InvalidOperationException("COM port already in use")
        MainForm.COMPort1.PortName = portName
        MainForm.COMPort1.BaudRate = baudRate
        MainForm.COMPort1.Parity = IO.Ports.Parity.None
        MainForm.COMPort1.DataBits = 8
        MainForm.COMPort1.StopBits = IO.Ports.StopBits.One
        MainForm.COMPort1.Handshake = IO.Ports.Handshake.None
        MainForm.COMPort1.Encoding = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        MainForm.COMPort1.Open()
    End Sub

    ''' <summary>
    ''' Runs on a serial port worker thread, or on the Com1Timer tick where DataReceived is not
    ''' raised. It only stores what arrived; the dispatchers run on the Com1Timer tick.
    ''' </summary>
    Public Sub COMPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        On Error GoTo Errorhandler
        Dim port As IO.Ports.SerialPort = CType(sender, IO.Ports.SerialPort)
        Dim value As Integer

        While port.BytesToRead > 0
            value = port.ReadByte
            Select Case ComModeVar
                Case 1
                    ComValue1 = value
                Case 2
                    ComValue1 = value And 127
                    ComValue2 = If(value < 128, 1, 0)
                Case 3
                    SyncLock TR3ReceiveBuffer
                        TR3ReceiveBuffer.Add(CByte(value))
                    End SyncLock
            End Select
            ComByteReceived = True
        End While
        Exit Sub
Errorhandler:
    End Sub

    ''' <summary>Tells the user that a COMPort1 device's port is in use or missing.</summary>
    Public Sub Show_ComPortError(caption As String)
        If UILanguage = "english" Then
            MessageBox.Show("COM Port Error!" & vbNewLine & "Port is already in use or not existing.", caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("COM Port Fehler!" & vbNewLine & "Port ist bereits belegt oder nicht vorhanden.", caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Sub COMPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
        SystemMessages.AddSystemMessage("COM1 ERROR RECEIVED!", "System")
    End Sub

    ''' <summary>
    ''' Opens COMPort1 for the remote chosen in Preferences. A TR-1 or TR-2 whose port cannot be
    ''' opened is reported and the option is unticked. A TR-3 without its port stays active:
    ''' TR3_ComDispatcher keeps trying the port, since the remote is plugged in over USB.
    ''' </summary>
    Public Sub Activate_TR_Remote()
        ComModeVar = Preferences.cmbTRController.SelectedIndex + 1
        If ComModeVar < 1 Or ComModeVar > 3 Then ComModeVar = 1
        ComMode = "TR-" & ComModeVar
        SystemMessages.AddSystemMessage("Activating " & ComMode & " Remote...", "Remote")

        ResetComQueue()
        ComByteReceived = False
        TR3Detected = False
        TR3ProbeTime = 0
        SyncLock TR3ReceiveBuffer
            TR3ReceiveBuffer.Clear()
        End SyncLock
        ' The interval list holds 10, 20 ... 100 ms.
        MainForm.Com1Timer.Interval = Math.Max(1, Preferences.cmbTRCOMInterval.SelectedIndex + 1) * 10

        Try
            TRPortName = "COM1"
            If Preferences.cmbTRComPort.Items.Count > 0 Then TRPortName = CStr(Preferences.cmbTRComPort.Items(Preferences.cmbTRComPort.SelectedIndex))
            COMPort1_Open(TRPortName, If(ComModeVar = 3, 115200, 9600))
        Catch ex As Exception
            If ComModeVar <> 3 Then Show_ComPortError(ComMode & " Remote")
        End Try

        If Not MainForm.COMPort1.IsOpen Then
            If ComModeVar = 3 Then
                SystemMessages.AddSystemMessage("TR-3 Remote: Waiting for the remote at " & TRPortName & "...", "Remote")
            Else
                SystemMessages.AddSystemMessage("COM Port for " & ComMode & " Remote could not be opened!", "Remote")
                Preferences.chkTREnabled.Checked = False
                ComMode = ""
                ComModeVar = 0
                Exit Sub
            End If
        End If

        Preferences.cmbTRController.Enabled = False
        MainForm.Com1Timer.Enabled = True

        Select Case ComModeVar
            Case 1
                ' Without CTS the console is set up by Com1TimerTick once it comes on line.
                EA9710_GetCTSState()
                If EA9710Found Then
                    EA9710RestartConsole()
                Else
                    EA9710CTSMissingTime = 10000
                End If
            Case 2
                EA408InitDisplay()
                EA408MainScreen(True)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
        End Select
    End Sub

    Public Sub Close_TR_Remote()
        SystemMessages.AddSystemMessage("Deactivating " & ComMode & " Remote...", "Remote")
        MainForm.Com1Timer.Enabled = False
        MainForm.KeyRepeatTimer.Stop()
        ' A TR-3 in calibration or firmware update (removal detection off) is left as it is.
        If ComModeVar = 3 And TR3Detected And TR3RemovalDetection And MainForm.COMPort1.IsOpen Then Close_Display()
        ResetComQueue()
        TR3Detected = False
        Try
            If MainForm.COMPort1.IsOpen Then MainForm.COMPort1.Close()
        Catch ex As Exception
        End Try
        ComMode = ""
        ComModeVar = 0
        Preferences.cmbTRController.Enabled = True
    End Sub

#End Region

#Region "Dispatchers"

    ''' <summary>
    ''' The console sends one byte per key event: the key number on a press and 109 on a release.
    ''' Each is followed by the code 0 pass of EA9710_KeyMessages, which plays and releases held
    ''' keys, and goes to EA9710KeyRepeat, which runs the repeat timer for the arrow and value keys.
    ''' </summary>
    Public Sub TR1_ComDispatcher()
        Dim keynr As Short = CShort(ComValue1)
        EA9710_KeyMessages(keynr)
        EA9710KeyRepeat(keynr)
        If keynr <> 0 Then
            EA9710_KeyMessages(0)
            EA9710KeyRepeat(0)
        End If
    End Sub

    Public Sub TR2_ComDispatcher(ByVal keyCode As Integer, ByVal pressed As Integer)
        If pressed = 1 Then
            GCK972_KeyMessages(keyCode)
        Else
            GCK972_PlayWhileHold(keyCode)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every Com1Timer tick in TR-3 mode. It dispatches every complete reply in
    ''' TR3ReceiveBuffer, reopens a lost port and, while the remote is not detected, asks it for its
    ''' module string every 3 seconds. The first answer runs GTT70ADisplay.Init_Display.
    ''' </summary>
    Public Sub TR3_ComDispatcher()
        ' Replies may open message boxes or wait, during which the timer ticks again.
        If TR3Dispatching Then Exit Sub
        TR3Dispatching = True
        Try
            Dim command As Integer
            Dim data() As Byte
            Do
                SyncLock TR3ReceiveBuffer
                    While TR3ReceiveBuffer.Count > 0 AndAlso TR3ReceiveBuffer(0) <> 252
                        TR3ReceiveBuffer.RemoveAt(0)
                    End While
                    If TR3ReceiveBuffer.Count < 4 Then Exit Do
                    Dim length As Integer = CInt(TR3ReceiveBuffer(2)) * 256 + TR3ReceiveBuffer(3)
                    If TR3ReceiveBuffer.Count < 4 + length Then Exit Do
                    command = TR3ReceiveBuffer(1)
                    data = TR3ReceiveBuffer.GetRange(4, length).ToArray()
                    TR3ReceiveBuffer.RemoveRange(0, 4 + length)
                End SyncLock
                HandleRemoteData(command, data)
            Loop

            If My.Computer.Clock.TickCount > TR3ProbeTime And Not TR3Detected Then
                TR3ProbeTime = My.Computer.Clock.TickCount + 3000
                If MainForm.COMPort1.IsOpen Then
                    GetModuleString()
                Else
                    Try
                        COMPort1_Open(TRPortName, 115200)
                        SystemMessages.AddSystemMessage("TR-3 Remote: COM-Port " & TRPortName & " opened", "Remote")
                    Catch ex As Exception
                    End Try
                End If
            End If
        Finally
            TR3Dispatching = False
        End Try
    End Sub

    ''' <summary>
    ''' Every reply counts as a sign of life. The commands are those GTT70ADisplay sends: 0x38
    ''' module string, 0xFF echo, 0x00 protocol revision, 0x87 touch coordinates (x and y, high
    ''' byte first, in the last four data bytes) and 0x8B touch calibration. Any other reply is an
    ''' error code for its command.
    ''' </summary>
    Private Sub HandleRemoteData(ByVal command As Integer, ByVal data() As Byte)
        Dim n As Integer = data.Length
        TR3DetectedTimeout = My.Computer.Clock.TickCount
        Select Case command
            Case &H38, &HFF
                If command = &H38 Then SystemMessages.AddSystemMessage("TR-3 Remote: Display type " & System.Text.Encoding.ASCII.GetString(data).TrimEnd(ControlChars.NullChar), "Remote")
                If Not TR3Detected Then
                    TR3Detected = True
                    SystemMessages.AddSystemMessage("TR-3 Remote: Online detected!", "Remote")
                    Init_Display()
                End If
            Case &H0
                Current_TR3_Firmware = String.Join(".", data)
                Check_Firmware_Version()
            Case &H87
                If n >= 4 Then Touch_Coordinate_Regions(data(n - 4), data(n - 3), data(n - 2), data(n - 1))
            Case &H8B
                If n >= 1 Then Touchscreen_Calibration_Result(data(0))
            Case Else
                If n >= 1 Then ShowErrorCodes(command, data(0))
        End Select
    End Sub

    ''' <summary>
    ''' Lists the TR-3 bytes not yet dispatched in the system messages.
    ''' </summary>
    Public Sub ShowBufferContent()
        Dim content As String
        SyncLock TR3ReceiveBuffer
            content = BitConverter.ToString(TR3ReceiveBuffer.ToArray())
        End SyncLock
        SystemMessages.AddSystemMessage("TR-3 Buffer (" & ComMode & "): " & If(content = "", "empty", content), "Remote")
    End Sub

#End Region

End Module
