' Turns a cue's on/off request into a physical output level on one of three PIO devices and
' mirrors it in that device's preferences grid. SetPIOLine is the entry point by channel. It scans
' grid rows 1 to 24 on every device for a matching function text and hands each match to
' CueListSetPIOLine. CueListSetPIOLine acts only when the device is open and the row is set as an
' output. It reverses the physical level when the row's invert box is ticked, and records
' activation times in per-device arrays kept by the module.
Option Strict Off
Option Explicit On

Imports PIEHid32Net
Imports Microsoft.VisualBasic.DateAndTime

Partial Module GPIO

    ''' <summary>
    ''' Applies a logical state to one row of one device. Device must be 1, 2 or 3; any other value
    ''' falls through the Select and does nothing. Index is used both as the grid row and as the
    ''' line passed to SetSingleGPOLine.
    ''' </summary>
    Public Sub CueListSetPIOLine(ByVal device As Byte, ByVal index As Byte, ByVal state As Boolean)

        Select Case device
            Case 1
                ' A closed device is skipped silently, so neither the hardware nor the grid status
                ' changes.
                If PIOIsOpen1 = True Then
                    ' Rows whose direction text is not exactly "OUT" are ignored, so a cue cannot
                    ' drive an input row.
                    If Preferences.SfPIOGrid1(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then

                        ' The four branches cover every combination of invert flag and requested
                        ' state. With invert off the written level equals state; with invert on it
                        ' is the opposite. For example, invert ticked and state True writes False
                        ' to the line while still marking the row active.
                        If CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = False And state = True Then
                            SetSingleGPOLine(1, index, True)

                            ' Both timestamps come from the same millisecond tick counter and are
                            ' set only when the row becomes active; the off branches leave them at
                            ' their last values.
                            GPOTimeDevice1(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice1(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice1(index) = True
                            ' The status text follows the logical state, not the physical level:
                            ' "J" when active and empty when inactive, whatever the invert flag.
                            Preferences.SfPIOGrid1(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = False And state = False Then
                            SetSingleGPOLine(1, index, False)

                            GPOIsActiveDevice1(index) = False
                            Preferences.SfPIOGrid1(index, SfPIOGrid_StatusColumn).Text = ""

                        ElseIf CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = True And state = True Then
                            SetSingleGPOLine(1, index, False)

                            GPOTimeDevice1(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice1(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice1(index) = True
                            Preferences.SfPIOGrid1(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = True And state = False Then
                            SetSingleGPOLine(1, index, True)

                            GPOIsActiveDevice1(index) = False
                            Preferences.SfPIOGrid1(index, SfPIOGrid_StatusColumn).Text = ""

                        End If
                    End If
                End If

            ' Devices 2 and 3 repeat the device 1 logic against their own grid, open flag and
            ' timing arrays, so a change to one block must be made in all three.
            Case 2
                If PIOIsOpen2 = True Then
                    If Preferences.SfPIOGrid2(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then

                        If CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = False And state = True Then
                            SetSingleGPOLine(2, index, True)

                            GPOTimeDevice2(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice2(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice2(index) = True
                            Preferences.SfPIOGrid2(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = False And state = False Then
                            SetSingleGPOLine(2, index, False)

                            GPOIsActiveDevice2(index) = False
                            Preferences.SfPIOGrid2(index, SfPIOGrid_StatusColumn).Text = ""

                        ElseIf CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = True And state = True Then
                            SetSingleGPOLine(2, index, False)

                            GPOTimeDevice2(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice2(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice2(index) = True
                            Preferences.SfPIOGrid2(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = True And state = False Then
                            SetSingleGPOLine(2, index, True)

                            GPOIsActiveDevice2(index) = False
                            Preferences.SfPIOGrid2(index, SfPIOGrid_StatusColumn).Text = ""

                        End If
                    End If
                End If

            Case 3
                If PIOIsOpen3 = True Then
                    If Preferences.SfPIOGrid3(index, SfPIOGrid_DirectionColumn).Text = "OUT" Then

                        If CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = False And state = True Then
                            SetSingleGPOLine(3, index, True)

                            GPOTimeDevice3(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice3(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice3(index) = True
                            Preferences.SfPIOGrid3(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = False And state = False Then
                            SetSingleGPOLine(3, index, False)

                            GPOIsActiveDevice3(index) = False
                            Preferences.SfPIOGrid3(index, SfPIOGrid_StatusColumn).Text = ""

                        ElseIf CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = True And state = True Then
                            SetSingleGPOLine(3, index, False)

                            GPOTimeDevice3(index) = My.Computer.Clock.TickCount
                            GPOStartTimeDevice3(index) = My.Computer.Clock.TickCount
                            GPOIsActiveDevice3(index) = True
                            Preferences.SfPIOGrid3(index, SfPIOGrid_StatusColumn).Text = "J"

                        ElseIf CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = True And state = False Then
                            SetSingleGPOLine(3, index, True)

                            GPOIsActiveDevice3(index) = False
                            Preferences.SfPIOGrid3(index, SfPIOGrid_StatusColumn).Text = ""

                        End If
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Drives, on all three devices, every line whose function is "Start/Stop Channel n" for this
    ''' channel, as a cue would. Channels not enabled for GPIO drive nothing.
    ''' </summary>
    Public Sub SetPIOLine(ByVal channel As Short, ByVal state As Boolean)
        ' Checked before any grid scan, so a channel that is not enabled touches no device even
        ' when rows name it.
        If Not Presets.Preset_TempBuffer.GPIOEnabled(channel) Then Exit Sub
        ' All three grids are scanned independently, so one channel can drive several lines on
        ' several devices at once. Closed devices and non-output rows are filtered out later by
        ' CueListSetPIOLine.
        For line As Byte = 1 To 24
            ' The match is an exact string comparison, so channel 1 matches "Start/Stop Channel 1"
            ' but not "Start/Stop Channel 10".
            If Preferences.SfPIOGrid1(line, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & channel Then CueListSetPIOLine(1, line, state)
            If Preferences.SfPIOGrid2(line, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & channel Then CueListSetPIOLine(2, line, state)
            If Preferences.SfPIOGrid3(line, SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel " & channel Then CueListSetPIOLine(3, line, state)
        Next
    End Sub

End Module
