' Drives up to three digital I/O boards and keeps their settings grids on the Preferences form
' consistent with them. A device number from 1 to 3 selects a grid (SfPIOGrid1..3), a board object
' (ADX1..3) and an open flag (PIOIsOpen1..3); the flags are module state shared by every routine
' here, and hardware writes are skipped while the matching flag is False. OpenPIO therefore has to
' succeed before SetIODirection or SetSingleGPOLine can reach a board, and OpenPIO and ClosePIO
' also start and stop the main form's GPI and GPO timers. Lines are numbered 1 to 24 and split
' into three ports of eight, and grid cell text such as "IN", "OUT", "-" and "Start/Stop Channel
' n" decides what each routine does.
Imports Syncfusion.Windows.Forms.Grid

Partial Module GPIO

    ''' <summary>
    ''' Re-drives one output line after its invert setting changes, so the physical level is the
    ''' logical state combined with the invert box. If the line is active and not inverted it is
    ''' driven on; if active and inverted it is driven off. Rows whose direction is not "OUT" and
    ''' device numbers outside 1 to 3 change nothing.
    ''' </summary>
    Public Sub SfPIOGrid_SetInverseStatus(device As Short, index As Integer)
        ' An index outside the grid's rows, or a failure inside SetSingleGPOLine, ends up in the
        ' message below instead of throwing.
        On Error GoTo ErrorHandler

        Select Case device
            Case 1
                If Preferences.SfPIOGrid1(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then
                    ' CBool turns the checkbox cell value into the invert flag; an unchecked box
                    ' selects the non-inverted branch.
                    If Not CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) Then
                        If GPOIsActiveDevice1(index) Then
                            SetSingleGPOLine(1, index, True)
                        Else
                            SetSingleGPOLine(1, index, False)
                        End If
                    Else
                        If CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) Then
                            If GPOIsActiveDevice1(index) Then
                                SetSingleGPOLine(1, index, False)
                            Else
                                SetSingleGPOLine(1, index, True)
                            End If
                        End If
                    End If
                End If
            Case 2
                If Preferences.SfPIOGrid2(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then
                    If Not CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) Then
                        If GPOIsActiveDevice2(index) Then
                            SetSingleGPOLine(2, index, True)
                        Else
                            SetSingleGPOLine(2, index, False)
                        End If
                    Else
                        If CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) Then
                            If GPOIsActiveDevice2(index) Then
                                SetSingleGPOLine(2, index, False)
                            Else
                                SetSingleGPOLine(2, index, True)
                            End If
                        End If
                    End If
                End If
            Case 3
                If Preferences.SfPIOGrid3(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then
                    If Not CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) Then
                        If GPOIsActiveDevice3(index) Then
                            SetSingleGPOLine(3, index, True)
                        Else
                            SetSingleGPOLine(3, index, False)
                        End If
                    Else
                        If CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) Then
                            If GPOIsActiveDevice3(index) Then
                                SetSingleGPOLine(3, index, False)
                            Else
                                SetSingleGPOLine(3, index, True)
                            End If
                        End If
                    End If
                End If
        End Select

        Exit Sub

ErrorHandler:
        ' Any UILanguage value other than "english" gets the German text, as in every handler in
        ' this module.
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.SetInverseStatus'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.SetInverseStatus'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Clears the timing options of a whole 8-line port once one of its rows is set to something
    ''' other than output. Example: row 10 set to "IN" clears Interval and Duration on rows 9 to 16,
    ''' and clears Function only on rows whose direction is "-".
    ''' </summary>
    Public Sub SfPIOGrid_ResetPortOptions(sender As Object, line As Integer)
        Dim grid As New GridControl
        Dim x As Integer

        ' A sender that is none of the three grids falls back to grid 1.
        grid = Preferences.SfPIOGrid1

        If sender Is Preferences.SfPIOGrid1 Then grid = Preferences.SfPIOGrid1
        If sender Is Preferences.SfPIOGrid2 Then grid = Preferences.SfPIOGrid2
        If sender Is Preferences.SfPIOGrid3 Then grid = Preferences.SfPIOGrid3

        ' Output rows keep their options, and the method returns without changing any row.
        If grid(line, SfPIOGrid_DirectionColumn).Text = "OUT" Then Exit Sub
        ' A line outside 1 to 24 matches no case, so nothing is cleared.
        Select Case line
            Case 1 To 8
                For x = 1 To 8
                    grid(x, SfPIOGrid_IntervalColumn).Text = "-"
                    grid(x, SfPIOGrid_DurationColumn).Text = "-"
                    If grid(x, SfPIOGrid_DirectionColumn).Text = "-" Then
                        grid(x, SfPIOGrid_FunctionColumn).Text = "-"
                    End If
                Next
            Case 9 To 16
                For x = 9 To 16
                    grid(x, SfPIOGrid_IntervalColumn).Text = "-"
                    grid(x, SfPIOGrid_DurationColumn).Text = "-"
                    If grid(x, SfPIOGrid_DirectionColumn).Text = "-" Then
                        grid(x, SfPIOGrid_FunctionColumn).Text = "-"
                    End If
                Next
            Case 17 To 24
                For x = 17 To 24
                    grid(x, SfPIOGrid_IntervalColumn).Text = "-"
                    grid(x, SfPIOGrid_DurationColumn).Text = "-"
                    If grid(x, SfPIOGrid_DirectionColumn).Text = "-" Then
                        grid(x, SfPIOGrid_FunctionColumn).Text = "-"
                    End If
                Next
        End Select
    End Sub

    Public Sub SfPIOGrid_UpdateChannelGrid()
        On Error GoTo ErrorHandler

        ' The upper bound 64 gives indexes 0 to 64, so a channel number indexes the array
        ' directly; index 0 is never filled.
        Dim inString(64) As String
        Dim outString(64) As String
        Dim t As Short
        Dim x As Short
        Dim z As Integer

        ' Every slot starts as an empty string so the &= appends and the <> "" checks below behave
        ' the same for all channels.
        For t = 0 To 64
            inString(t) = ""
            outString(t) = ""
        Next


        'check for IN/OUT channels on line(s) 1-24 of device 1

        For t = 1 To 24
            ' The comparison is exact, so "Start/Stop Channel 5" matches only x = 5, not 50 to 59;
            ' a row therefore adds to at most one channel.
            For x = 1 To 64
                If Preferences.SfPIOGrid1(t, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & x Then
                    ' Rows whose direction is neither "IN" nor "OUT" are not listed, even if they
                    ' name a channel.
                    Select Case Preferences.SfPIOGrid1(t, SfPIOGrid_DirectionColumn).Text
                        Case "IN"
                            inString(x) &= 1 & "-" & t & "|"
                        Case "OUT"
                            outString(x) &= 1 & "-" & t & "|"
                    End Select
                End If
            Next
        Next

        'check for IN/OUT channels on line(s) 1-24 of device 2

        For t = 1 To 24
            For x = 1 To 64
                If Preferences.SfPIOGrid2(t, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & x Then
                    Select Case Preferences.SfPIOGrid2(t, SfPIOGrid_DirectionColumn).Text
                        Case "IN"
                            inString(x) &= 2 & "-" & t & "|"
                        Case "OUT"
                            outString(x) &= 2 & "-" & t & "|"
                    End Select
                End If
            Next
        Next

        'check for IN/OUT channels on line(s) 1-24 of device 3

        For t = 1 To 24
            For x = 1 To 64
                If Preferences.SfPIOGrid3(t, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & x Then
                    Select Case Preferences.SfPIOGrid3(t, SfPIOGrid_DirectionColumn).Text
                        Case "IN"
                            inString(x) &= 3 & "-" & t & "|"
                        Case "OUT"
                            outString(x) &= 3 & "-" & t & "|"
                    End Select
                End If
            Next
        Next

        'update Channel Grid

        For z = 1 To 64
            If inString(z) <> "" Then
                ' Remove drops the trailing "|" left by the last append.
                SfGridWrite.Set_GPIOIn(CShort(z), inString(z).Remove(inString(z).Length - 1, 1))
            Else
                SfGridWrite.Set_GPIOIn(CShort(z), "-")
            End If
            If outString(z) <> "" Then
                SfGridWrite.Set_GPIOOut(CShort(z), outString(z).Remove(outString(z).Length - 1, 1))
            Else
                SfGridWrite.Set_GPIOOut(CShort(z), "-")
            End If
        Next

        Exit Sub

ErrorHandler:
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.UpdateChannelGrid'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.UpdateChannelGrid'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Fills the function name table and resets per-line state for all three devices. Entries 1 to
    ''' 64 are the channel start/stop names, 65 to 72 the X-Keys names.
    ''' </summary>
    Public Sub Initialize_PIOFunctions()
        Dim x As Integer

        SystemMessages.AddSystemMessage("Initializing PIO Functions...", "System")

        'Initialize function 'Start/Stop Channel'

        For x = 1 To 64
            ' These names are the same text UpdateChannelGrid compares Function cells against, so
            ' the two formats must stay the same.
            GPOFunction(x) = "Start/Stop Channel " & x
        Next

        'Initialize function 'X-Keys '

        GPOFunction(65) = "X-Keys F1"
        GPOFunction(66) = "X-Keys F2"
        GPOFunction(67) = "X-Keys F3"
        GPOFunction(68) = "X-Keys F4"
        GPOFunction(69) = "X-Keys F5"
        GPOFunction(70) = "X-Keys F6"
        GPOFunction(71) = "X-Keys F7"
        GPOFunction(72) = "X-Keys F8"

        'Initialize line state and flash interval and frequency times

        For x = 1 To 24
            GPILineStateDevice1(x) = False
            GPILineStateDevice2(x) = False
            GPILineStateDevice3(x) = False
            SfPIOGrid_SetIntervalTimes(1, x)
            SfPIOGrid_SetIntervalTimes(2, x)
            SfPIOGrid_SetIntervalTimes(3, x)
            SfPIOGrid_SetDurationTimes(1, x)
            SfPIOGrid_SetDurationTimes(2, x)
            SfPIOGrid_SetDurationTimes(3, x)
        Next
    End Sub

    Public Sub OpenPIO(device As Short)
        ' Runtime errors go to ErrorHandler2 with a generic message; a failed Open is reported
        ' separately through ErrorHandler with the board's own error text.
        On Error GoTo ErrorHandler2

        Dim result As Boolean = False
        Dim pioMode As String = "usb-pio"

        ' Only index 1 selects "mempiousb"; every other selection keeps "usb-pio".
        If Preferences.cmbPIOSystem.SelectedIndex = 1 Then pioMode = "mempiousb"

        MainForm.GPITimer.Enabled = False
        MainForm.GPOTimer.Enabled = False
        Wait(100)

        Select Case device
            Case 1
                If Preferences.chkPIOExtendedMode.Checked Then
                    ' A blank serial skips the open entirely; the open flag is left unchanged.
                    If Preferences.txtPIODeviceSerial1.Text = "" Then GoTo NoSerial
                    result = Preferences.ADX1.Open(pioMode & ":@" & Preferences.txtPIODeviceSerial1.Text)
                Else
                    ' Without extended mode, device 1 is opened by index ":0" rather than by
                    ' serial.
                    result = Preferences.ADX1.Open(pioMode & ":0")
                End If
            Case 2
                If Preferences.txtPIODeviceSerial2.Text = "" Then GoTo NoSerial
                result = Preferences.ADX2.Open(pioMode & ":@" & Preferences.txtPIODeviceSerial2.Text)
            Case 3
                If Preferences.txtPIODeviceSerial3.Text = "" Then GoTo NoSerial
                result = Preferences.ADX3.Open(pioMode & ":@" & Preferences.txtPIODeviceSerial3.Text)
        End Select

        ' A device number outside 1 to 3 leaves result False, so it takes the failure path.
        If result Then
            Select Case device
                Case 1
                    PIOIsOpen1 = True
                Case 2
                    PIOIsOpen2 = True
                Case 3
                    PIOIsOpen3 = True
            End Select

            Wait(100)

            ' The timers are restarted for every device, not just this one. On a failed open or a
            ' missing serial they are restarted only if another board is still open.
            MainForm.GPITimer.Interval = PIOPollingInMS
            MainForm.GPITimer.Enabled = True
            ' The GPO timer always runs at 50 ms, while the GPI timer uses the configured polling
            ' interval.
            MainForm.GPOTimer.Interval = 50
            MainForm.GPOTimer.Enabled = True
        Else
            Select Case device
                Case 1
                    PIOIsOpen1 = False
                Case 2
                    PIOIsOpen2 = False
                Case 3
                    PIOIsOpen3 = False
            End Select
            ' The failure path clears the flag first, so the other routines skip this board.
            GoTo ErrorHandler
        End If

        Exit Sub

ErrorHandler:
        ResumePIOTimers()
        If UILanguage = "english" Then
            ' For a device number outside 1 to 3 none of these cases match, so no message is
            ' shown, though the timers are still resumed.
            Select Case device
                Case 1
                    MessageBox.Show("Error while opening PIO Device " & device & vbCrLf & "(" & Preferences.ADX1.LastErrorString() & ")", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 2
                    MessageBox.Show("Error while opening PIO Device " & device & vbCrLf & "(" & Preferences.ADX2.LastErrorString() & ")", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 3
                    MessageBox.Show("Error while opening PIO Device " & device & vbCrLf & "(" & Preferences.ADX3.LastErrorString() & ")", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Else
            Select Case device
                Case 1
                    MessageBox.Show("Fehler beim öffnen des PIO Gerätes " & device & vbCrLf & "(" & Preferences.ADX1.LastErrorString() & ")", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 2
                    MessageBox.Show("Fehler beim öffnen des PIO Gerätes " & device & vbCrLf & "(" & Preferences.ADX2.LastErrorString() & ")", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 3
                    MessageBox.Show("Fehler beim öffnen des PIO Gerätes " & device & vbCrLf & "(" & Preferences.ADX3.LastErrorString() & ")", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If
        Exit Sub

NoSerial:
        ResumePIOTimers()
        If UILanguage = "english" Then
            MessageBox.Show("No serial number applied for GPIO device " & device, "GPIO Setup Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Keine Seriennummer eingegeben für GPIO Gerät " & device, "GPIO Setup Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Exit Sub

' The open flags are not touched here, so they keep whatever value they had when the error struck.
ErrorHandler2:
        ResumePIOTimers()
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.OpenPIO'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.OpenPIO'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' After a failed open the polling timers, stopped at the start of OpenPIO, run again if
    ' another board is still open.
    Private Sub ResumePIOTimers()
        ' Only the Enabled state is restored; the intervals keep the values they were last given.
        If PIOIsOpen1 Or PIOIsOpen2 Or PIOIsOpen3 Then
            MainForm.GPITimer.Enabled = True
            MainForm.GPOTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes one board if it is open and stops both timers once no board is left open. Closing a
    ''' board that is not open does nothing to it.
    ''' </summary>
    Public Sub ClosePIO(device As Short)
        On Error GoTo ErrorHandler

        Select Case device
            Case 1
                If PIOIsOpen1 Then
                    ' The flag is cleared before Close, so even if Close raises an error the board
                    ' is already treated as closed by the routines here.
                    PIOIsOpen1 = False
                    Preferences.ADX1.Close()
                End If
            Case 2
                If PIOIsOpen2 Then
                    PIOIsOpen2 = False
                    Preferences.ADX2.Close()
                End If
            Case 3
                If PIOIsOpen3 Then
                    PIOIsOpen3 = False
                    Preferences.ADX3.Close()
                End If
        End Select

        ' The timers keep running while any other board is still open.
        If Not PIOIsOpen1 And Not PIOIsOpen2 And Not PIOIsOpen3 Then
            If MainForm.GPITimer.Enabled Then MainForm.GPITimer.Enabled = False
            If MainForm.GPOTimer.Enabled Then MainForm.GPOTimer.Enabled = False
        End If

        Exit Sub

ErrorHandler:
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.ClosePIO'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.ClosePIO'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Sets the direction of a whole 8-bit port: "IN" writes &amp;HFF and "OUT" writes 0. Any other
    ''' direction text, such as "-", or a board that is not open, leaves the hardware unchanged. The
    ''' port number is passed to the board as given.
    ''' </summary>
    Public Sub SetIODirection(device As Short, port As Integer, direction As String)
        On Error GoTo ErrorHandler

        Select Case device
            Case 1
                If PIOIsOpen1 Then
                    Select Case direction
                        Case "IN"
                            Preferences.ADX1.DigitalDirection(port) = &HFF
                        Case "OUT"
                            Preferences.ADX1.DigitalDirection(port) = 0
                    End Select
                End If
            Case 2
                If PIOIsOpen2 Then
                    Select Case direction
                        Case "IN"
                            Preferences.ADX2.DigitalDirection(port) = &HFF
                        Case "OUT"
                            Preferences.ADX2.DigitalDirection(port) = 0
                    End Select
                End If
            Case 3
                If PIOIsOpen3 Then
                    Select Case direction
                        Case "IN"
                            Preferences.ADX3.DigitalDirection(port) = &HFF
                        Case "OUT"
                            Preferences.ADX3.DigitalDirection(port) = 0
                    End Select
                End If
        End Select

        Exit Sub

ErrorHandler:
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.SetIODirection'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.SetIODirection'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Sub SetSingleGPOLine(device As Short, line As Integer, state As Boolean)
        On Error GoTo ErrorHandler

        ' The message is logged before the open and range checks, so it also appears when the
        ' board is closed or the line is outside 1 to 24 and nothing is written.
        If state Then
            SystemMessages.AddSystemMessage("GPO line " & line & " / device " & device & " set to ON", "System")
        Else
            SystemMessages.AddSystemMessage("GPO line " & line & " / device " & device & " set to OFF", "System")
        End If

        Select Case device
            Case 1
                ' A closed board skips the write silently, with no error message.
                If PIOIsOpen1 Then
                    Select Case line
                        Case 1 To 8
                            Preferences.ADX1.DigitalOutLine(1, line - 1) = state
                        Case 9 To 16
                            Preferences.ADX1.DigitalOutLine(2, line - 9) = state
                        Case 17 To 24
                            Preferences.ADX1.DigitalOutLine(3, line - 17) = state
                    End Select
                End If
            Case 2
                If PIOIsOpen2 Then
                    Select Case line
                        Case 1 To 8
                            Preferences.ADX2.DigitalOutLine(1, line - 1) = state
                        Case 9 To 16
                            Preferences.ADX2.DigitalOutLine(2, line - 9) = state
                        Case 17 To 24
                            Preferences.ADX2.DigitalOutLine(3, line - 17) = state
                    End Select
                End If
            Case 3
                If PIOIsOpen3 Then
                    Select Case line
                        Case 1 To 8
                            Preferences.ADX3.DigitalOutLine(1, line - 1) = state
                        Case 9 To 16
                            Preferences.ADX3.DigitalOutLine(2, line - 9) = state
                        Case 17 To 24
                            Preferences.ADX3.DigitalOutLine(3, line - 17) = state
                    End Select
                End If
        End Select

        Exit Sub

ErrorHandler:
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.SetSingleGPOLine'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.SetSingleGPOLine'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Module
