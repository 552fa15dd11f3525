' Polls up to three digital I/O devices of 24 lines each, turns level changes on input lines into
' show actions, and times output lines. A timer calls GPITimerTick, which reads each input port
' through GetPIOPorts as one integer whose low eight bits are that port's lines. It compares every
' line with the level remembered in the GPILineStateDevice arrays, updates the status cell in the
' matching preferences grid and passes each change to ExecutePIOCommand. ExecutePIOCommand looks
' up the function text and invert flag set on that grid row and starts or stops a channel, or runs
' a navigation or stop-all command. GPOTimerTick separately ends timed outputs or toggles blinking
' ones, using per-line start times, durations and intervals held in module arrays. Each port of
' eight lines has one direction, taken from its first grid row (1, 9 or 17), which
' MatchPIODirections copies to the other seven rows.
Partial Module GPIO

    '////////////////////////////////////////////////////////////////////////////
    '   PIO Status
    '////////////////////////////////////////////////////////////////////////////

    '////////////////////////////////////////////////////////////////////////////
    '   PIO
    '////////////////////////////////////////////////////////////////////////////

    '////////////////////////////////////////////////////////////////////////////
    '   PIO Grid Collumns
    '////////////////////////////////////////////////////////////////////////////

    Public Sub ExecutePIOCommand(ByVal device As Short, ByVal index As Integer, ByVal state As Boolean)

        ' Stays empty when device is not 1, 2 or 3, and an empty name matches no channel and no
        ' case below, so such a call does nothing.
        Dim function_name As String = ""
        Dim invert As Boolean = False

        ' From here on any error, whether reading a grid cell or inside the audio and navigation
        ' calls, is passed over and execution goes on with the next statement.
        On Error Resume Next

        ' The device number picks the grid, and the row index picks both the function text and the
        ' invert flag for that line.
        Select Case device
            Case 1
                function_name = Preferences.SfPIOGrid1(index, SfPIOGrid_FunctionColumn).Text
                ' The invert flag is the boolean conversion of the invert cell's value.
                If CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = False Then invert = False Else invert = True

            Case 2
                function_name = Preferences.SfPIOGrid2(index, SfPIOGrid_FunctionColumn).Text
                If CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = False Then invert = False Else invert = True

            Case 3
                function_name = Preferences.SfPIOGrid3(index, SfPIOGrid_FunctionColumn).Text
                If CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = False Then invert = False Else invert = True
        End Select

        ' Start/stop is checked before the edge filter below so that both edges reach the channel:
        ' the active edge presses its play button and the other edge releases it. The match is
        ' exact text, so "Start/Stop Channel 1" never matches a row set to channel 10. A channel
        ' whose GPIOEnabled flag is off in the preset buffer is skipped, and the name then matches
        ' no case below, so the change is ignored.
        For i As Short = 1 To 64
            If Presets.Preset_TempBuffer.GPIOEnabled(i) Then
                If function_name = "Start/Stop Channel " & CStr(CInt(i)) Then
                    ' Without invert a high line means pressed; with invert it is the reverse,
                    ' e.g. invert True and state False calls PlayButtonPressed.
                    If invert = False Then
                        If state = True Then
                            Audio.PlayButtonPressed(i)
                        Else
                            Audio.PlayButtonReleased(i)
                        End If
                    Else
                        If state = False Then
                            Audio.PlayButtonPressed(i)
                        Else
                            Audio.PlayButtonReleased(i)
                        End If
                    End If
                    ' Ends the call after the one matching channel, so the command list below is
                    ' never also run for a start/stop row.
                    Return
                End If
            End If
        Next

        ' The remaining commands fire only on the active edge, that is when state differs from
        ' invert. With invert False, state True goes on and state False returns; with invert True
        ' it is the other way, so one press and release of a button runs Next Preset once, not
        ' twice.
        If state And invert Then
            Return
        ElseIf Not state And Not invert Then
            Return
        End If

        ' Function names not listed here, including the empty name, do nothing.
        Select Case function_name

            Case "Stop all channels"
                ' Stops channels 1 through 64, the full range the start/stop loop above covers.
                Audio.PanicStop(1, 64)

            Case "Next Preset"
                Next_Preset()

            Case "Previous Preset"
                Previous_Preset()

            Case "Next Channel"
                ' Wraps forward past the last channel, e.g. SelectedChannel 64 gives 65, which
                ' becomes 1.
                Dim chan As Short = CShort(SelectedChannel + 1)
                If chan = 65 Then chan = 1
                SelectChannel(chan)

            Case "Previous Channel"
                ' Wraps backward past the first channel, e.g. SelectedChannel 1 gives 0, which
                ' becomes 64.
                Dim chan As Short = CShort(SelectedChannel - 1)
                If chan = 0 Then chan = 64
                SelectChannel(chan)

            Case "Next Sound"
                ' Both sound commands act on the channel currently selected, and SetVisibleEntry
                ' is called after the jump so it runs on the chain position the jump left behind.
                JumpToNext_Chain(SelectedChannel)
                SetVisibleEntry()

            Case "Previous Sound"
                JumpToPrevious_Chain(SelectedChannel)
                SetVisibleEntry()

        End Select
    End Sub

    Public Sub MatchPIODirections()

        ' Direction is kept per port of eight lines: rows 2 to 8 take row 1's text in all three
        ' grids, so the polling code, which only checks rows 1, 9 and 17, sees one consistent
        ' direction per port.
        For i As Integer = 2 To 8
            Preferences.SfPIOGrid1(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid2(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid3(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text
        Next

        ' Rows 10 to 16 follow row 9, the first row of the second port.
        For i As Integer = 10 To 16
            Preferences.SfPIOGrid1(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid2(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid3(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text
        Next

        ' Rows 18 to 24 follow row 17, the first row of the third port.
        For i As Integer = 18 To 24
            Preferences.SfPIOGrid1(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid2(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text
            Preferences.SfPIOGrid3(i, SfPIOGrid_DirectionColumn).Text = Preferences.SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text
        Next
    End Sub

    Public Sub GetPIOLines()
        ' Same edge logic as GetPIOPorts, but each line is read on its own through
        ' GetSingleGPILine rather than taking a whole port in one read.
        Dim i As Integer

        If PIOIsOpen1 Then
            ' A port is polled only when its first row's direction text is exactly "IN"; otherwise
            ' its lines' stored states are left as they were.
            If Preferences.SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 1 To 8
                    ' Only a change of level acts: with stored False and reading True the stored
                    ' state becomes True, the status cell shows "J" and ExecutePIOCommand gets
                    ' True; on the next poll, with both True, nothing happens. The stored state is
                    ' updated before ExecutePIOCommand runs.
                    If GetSingleGPILine(1, i) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf GetSingleGPILine(1, i) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
            If Preferences.SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 9 To 16
                    If GetSingleGPILine(1, i) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf GetSingleGPILine(1, i) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
            If Preferences.SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 17 To 24
                    If GetSingleGPILine(1, i) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf GetSingleGPILine(1, i) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
        End If

        ' Device 2 repeats the three ports with its own grid and its own GPILineStateDevice2
        ' array.
        If PIOIsOpen2 Then
            If Preferences.SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 1 To 8
                    If GetSingleGPILine(2, i) = True And GPILineStateDevice2(i) = False Then  'If ON then
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf GetSingleGPILine(2, i) = False And GPILineStateDevice2(i) = True Then  'If OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
            If Preferences.SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 9 To 16
                    If GetSingleGPILine(2, i) = True And GPILineStateDevice2(i) = False Then  'IF ON THEN
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf GetSingleGPILine(2, i) = False And GPILineStateDevice2(i) = True Then  'If OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
            If Preferences.SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 17 To 24
                    If GetSingleGPILine(2, i) = True And GPILineStateDevice2(i) = False Then  'If ON then
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf GetSingleGPILine(2, i) = False And GPILineStateDevice2(i) = True Then  'If OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
        End If

        ' Device 3 repeats the three ports with its own grid and its own GPILineStateDevice3
        ' array.
        If PIOIsOpen3 Then
            If Preferences.SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 1 To 8
                    If GetSingleGPILine(3, i) = True And GPILineStateDevice3(i) = False Then  'If ON then
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf GetSingleGPILine(3, i) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i  'Unit 3
            End If
            If Preferences.SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 9 To 16
                    If GetSingleGPILine(3, i) = True And GPILineStateDevice3(i) = False Then  ' IF ON THEN
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf GetSingleGPILine(3, i) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i 'Unit 3
            End If
            If Preferences.SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                For i = 17 To 24
                    If GetSingleGPILine(3, i) = True And GPILineStateDevice3(i) = False Then  'If ON then
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf GetSingleGPILine(3, i) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i 'Unit 3
            End If
        End If
    End Sub

    Public Sub GetPIOPorts()  'This runs on a timer to update GPIO processing
        ' ivalue holds one port reading at a time and is reloaded before each port's eight lines
        ' are checked.
        Dim i As Integer, ivalue As Integer = 0

        If PIOIsOpen1 Then
            If Preferences.SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX1.DigitalIn(1)
                For i = 1 To 8
                    ' The raw level is stored and shown, and invert is applied only inside
                    ' ExecutePIOCommand, so an inverted row still shows "J" while its line is
                    ' high. An unchanged level does nothing, so holding a line high runs its
                    ' command once.
                    If IsPIOBitSet(ivalue, (i - 1)) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 1)) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
            If Preferences.SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX1.DigitalIn(2)
                For i = 9 To 16
                    If IsPIOBitSet(ivalue, (i - 9)) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 9)) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
            If Preferences.SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX1.DigitalIn(3)
                For i = 17 To 24
                    If IsPIOBitSet(ivalue, (i - 17)) = True And GPILineStateDevice1(i) = False Then  'If ON then
                        GPILineStateDevice1(i) = True
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(1, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 17)) = False And GPILineStateDevice1(i) = True Then  'If OFF then
                        GPILineStateDevice1(i) = False
                        Preferences.SfPIOGrid1(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(1, i, False)
                    End If
                Next i 'Unit 1
            End If
        End If

        ' Device 2 repeats the same three port reads through ADX2 and its own state array and
        ' grid.
        If PIOIsOpen2 Then
            If Preferences.SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX2.DigitalIn(1)
                For i = 1 To 8
                    If IsPIOBitSet(ivalue, (i - 1)) = True And GPILineStateDevice2(i) = False Then  'If ON then
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 1)) = False And GPILineStateDevice2(i) = True Then  'IF OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
            If Preferences.SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX2.DigitalIn(2)
                For i = 9 To 16
                    If IsPIOBitSet(ivalue, (i - 9)) = True And GPILineStateDevice2(i) = False Then  'If ON then
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 9)) = False And GPILineStateDevice2(i) = True Then  'If OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
            If Preferences.SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX2.DigitalIn(3)
                For i = 17 To 24
                    If IsPIOBitSet(ivalue, (i - 17)) = True And GPILineStateDevice2(i) = False Then  'If ON then
                        GPILineStateDevice2(i) = True
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(2, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 17)) = False And GPILineStateDevice2(i) = True Then  'IF OFF then
                        GPILineStateDevice2(i) = False
                        Preferences.SfPIOGrid2(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(2, i, False)
                    End If
                Next i 'Unit 2
            End If
        End If

        ' Device 3 repeats the same three port reads through ADX3 and its own state array and
        ' grid.
        If PIOIsOpen3 Then
            If Preferences.SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX3.DigitalIn(1)
                For i = 1 To 8
                    If IsPIOBitSet(ivalue, (i - 1)) = True And GPILineStateDevice3(i) = False Then  'If ON then
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 1)) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i 'Unit 3
            End If
            If Preferences.SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX3.DigitalIn(2)
                For i = 9 To 16
                    If IsPIOBitSet(ivalue, (i - 9)) = True And GPILineStateDevice3(i) = False Then  'If ON then
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 9)) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i 'Unit 3
            End If
            If Preferences.SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text = "IN" Then
                ivalue = Preferences.ADX3.DigitalIn(3)
                For i = 17 To 24
                    If IsPIOBitSet(ivalue, (i - 17)) = True And GPILineStateDevice3(i) = False Then  'if ON then
                        GPILineStateDevice3(i) = True
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = "J"
                        ExecutePIOCommand(3, i, True)
                    ElseIf IsPIOBitSet(ivalue, (i - 17)) = False And GPILineStateDevice3(i) = True Then  'If OFF then
                        GPILineStateDevice3(i) = False
                        Preferences.SfPIOGrid3(i, SfPIOGrid_StatusColumn).Text = ""
                        ExecutePIOCommand(3, i, False)
                    End If
                Next i 'Unit 3
            End If
        End If
    End Sub

    Public Sub GPITimerTick(sender As Object, e As EventArgs)
        ' The sender and EventArgs signature lets this be attached to a timer's Tick event; each
        ' tick polls through GetPIOPorts, not GetPIOLines.
        GetPIOPorts()
    End Sub

    Public Sub GPOTimerTick(sender As Object, e As EventArgs) 'This runs on a timer to update GPOs

        ' My.Computer.Clock.TickCount counts milliseconds, and all start times, durations and
        ' intervals below are compared in that unit.
        Dim i As Integer

        For i = 1 To 24
            If GPOIsActiveDevice1(i) Then
                ' A positive duration takes priority: once StartTime plus Duration has passed,
                ' e.g. start 50000 and duration 2000 from tick 52000 on, the line is driven to its
                ' idle level (off, or on for an inverted row) and no more toggling occurs.
                ' GPOIsActive is not changed here, so that idle level is written again on every
                ' tick until other code clears the flag.
                If GPODurationDevice1(i) > 0 And My.Computer.Clock.TickCount >= (GPOStartTimeDevice1(i) + GPODurationDevice1(i)) Then 'IF Last time was longer ago on this line than the Interval...
                    If CBool(Preferences.SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue) = False Then
                        SetSingleGPOLine(1, i, False) 'Reset the line to off
                    Else
                        SetSingleGPOLine(1, i, True) 'Set the line to on
                    End If
                Else
                    ' Before the duration runs out, or when duration is 0, a positive interval
                    ' makes the line blink; an interval of 0 leaves the line as it is.
                    If GPOIntervalDevice1(i) > 0 Then
                        ' With interval 500 and last toggle at 10000, the first tick at or after
                        ' 10500 toggles the line, flipping the level GetSingleGPOLine reads back.
                        If My.Computer.Clock.TickCount >= (GPOTimeDevice1(i) + GPOIntervalDevice1(i)) Then 'IF Last time was longer ago on this line than the Interval...
                            SetSingleGPOLine(1, i, Not GetSingleGPOLine(1, i)) 'Toggle the line
                            ' The new timestamp is taken when the tick actually runs, so each
                            ' blink period is the interval plus however late the tick fired.
                            GPOTimeDevice1(i) = My.Computer.Clock.TickCount 'Set last time to now
                        End If
                    End If
                End If
            End If
            ' Device 2 uses the same duration-then-interval rules with its own arrays and grid.
            If GPOIsActiveDevice2(i) Then
                If GPODurationDevice2(i) > 0 And My.Computer.Clock.TickCount >= (GPOStartTimeDevice2(i) + GPODurationDevice2(i)) Then
                    If CBool(Preferences.SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue) = False Then
                        SetSingleGPOLine(2, i, False) 'Reset the line to off
                    Else
                        SetSingleGPOLine(2, i, True) 'Set the line to on
                    End If
                Else
                    If GPOIntervalDevice2(i) > 0 Then
                        If My.Computer.Clock.TickCount >= (GPOTimeDevice2(i) + GPOIntervalDevice2(i)) Then 'IF Last time was longer ago on this line than the Interval...
                            SetSingleGPOLine(2, i, Not GetSingleGPOLine(2, i)) 'Toggle the line
                            GPOTimeDevice2(i) = My.Computer.Clock.TickCount 'Set last time to now
                        End If
                    End If
                End If
            End If
            ' Device 3 uses the same duration-then-interval rules with its own arrays and grid.
            If GPOIsActiveDevice3(i) Then
                If GPODurationDevice3(i) > 0 And My.Computer.Clock.TickCount >= (GPOStartTimeDevice3(i) + GPODurationDevice3(i)) Then
                    If CBool(Preferences.SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue) = False Then
                        SetSingleGPOLine(3, i, False) 'Reset the line to off
                    Else
                        SetSingleGPOLine(3, i, True) 'Set the line to on
                    End If
                Else
                    If GPOIntervalDevice3(i) > 0 Then
                        If My.Computer.Clock.TickCount >= (GPOTimeDevice3(i) + GPOIntervalDevice3(i)) Then 'IF Last time was longer ago on this line than the Interval...
                            SetSingleGPOLine(3, i, Not GetSingleGPOLine(3, i)) 'Toggle the line
                            GPOTimeDevice3(i) = My.Computer.Clock.TickCount 'Set last time to now
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Function IsPIOBitSet(portvalue As Integer, line As Integer) As Boolean
        ' Masks one bit of the port value, with line numbered from 0; callers pass 0 to 7. For
        ' example, portvalue 5 (binary 101) gives True for bit 2 and False for bit 1.
        Return (portvalue And (1 << line)) > 0
    End Function

    ''' <summary>
    ''' Reads the level of one line (1 to 24) from its port, as GetPIOPorts does for a whole port.
    ''' A closed device or a device outside 1 to 3 reads False.
    ''' </summary>
    Public Function GetSingleGPILine(device As Short, line As Integer) As Boolean
        Dim port As Integer = (line - 1) \ 8 + 1
        Select Case device
            Case 1 : If PIOIsOpen1 Then Return IsPIOBitSet(Preferences.ADX1.DigitalIn(port), (line - 1) Mod 8)
            Case 2 : If PIOIsOpen2 Then Return IsPIOBitSet(Preferences.ADX2.DigitalIn(port), (line - 1) Mod 8)
            Case 3 : If PIOIsOpen3 Then Return IsPIOBitSet(Preferences.ADX3.DigitalIn(port), (line - 1) Mod 8)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Reads back the level SetSingleGPOLine last gave an output line (1 to 24).
    ''' </summary>
    Public Function GetSingleGPOLine(device As Short, line As Integer) As Boolean
        Dim port As Integer = (line - 1) \ 8 + 1
        Select Case device
            Case 1 : If PIOIsOpen1 Then Return Preferences.ADX1.DigitalOutLine(port, (line - 1) Mod 8)
            Case 2 : If PIOIsOpen2 Then Return Preferences.ADX2.DigitalOutLine(port, (line - 1) Mod 8)
            Case 3 : If PIOIsOpen3 Then Return Preferences.ADX3.DigitalOutLine(port, (line - 1) Mod 8)
        End Select
        ' A closed device, or a device number other than 1 to 3, reads False here.
        Return False
    End Function

End Module
