Imports System.Math

Partial Module GPIO

    ''' <summary>
    ''' Snapshots all three devices from the preferences grids as they stand on screen, so edits not
    ''' yet saved are captured. Devices whose Active box is unchecked are copied too. Only the
    ''' active and invert values are taken as Booleans; direction, function, interval and duration
    ''' come from cell text.
    ''' </summary>
    Public Sub CopyGPIOsToCopyBuffer()

        PIOActive1_Buffer = Preferences.chkPIODeviceActive1.Checked
        PIOActive2_Buffer = Preferences.chkPIODeviceActive2.Checked
        PIOActive3_Buffer = Preferences.chkPIODeviceActive3.Checked

        ' Direction is stored per port, not per line, so only the first row of each eight-row port
        ' block is read. Port n starts at row 8*(n-1)+1, so port 2 is row 9 and port 3 is row 17.
        PIODirectionDevice1Port1_Buffer = Preferences.SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice1Port2_Buffer = Preferences.SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice1Port3_Buffer = Preferences.SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice2Port1_Buffer = Preferences.SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice2Port2_Buffer = Preferences.SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice2Port3_Buffer = Preferences.SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice3Port1_Buffer = Preferences.SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice3Port2_Buffer = Preferences.SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text
        PIODirectionDevice3Port3_Buffer = Preferences.SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text

        ' Grid row i holds line i, for rows 1 to 24. Index 0 of the line arrays is never touched
        ' by this module.
        For i = 1 To 24

            PIOFunctionDevice1Line_Buffer(i) = Preferences.SfPIOGrid1(i, SfPIOGrid_FunctionColumn).Text
            PIOFunctionDevice2Line_Buffer(i) = Preferences.SfPIOGrid2(i, SfPIOGrid_FunctionColumn).Text
            PIOFunctionDevice3Line_Buffer(i) = Preferences.SfPIOGrid3(i, SfPIOGrid_FunctionColumn).Text

            ' The If reduces the grid cell value to a plain True or False, so the invert buffer
            ' always holds a Boolean.
            If Preferences.SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue Then : PIOInvertDevice1Line_Buffer(i) = True : Else : PIOInvertDevice1Line_Buffer(i) = False : End If
            If Preferences.SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue Then : PIOInvertDevice2Line_Buffer(i) = True : Else : PIOInvertDevice2Line_Buffer(i) = False : End If
            If Preferences.SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue Then : PIOInvertDevice3Line_Buffer(i) = True : Else : PIOInvertDevice3Line_Buffer(i) = False : End If

            PIOIntervalDevice1Line_Buffer(i) = Preferences.SfPIOGrid1(i, SfPIOGrid_IntervalColumn).Text
            PIOIntervalDevice2Line_Buffer(i) = Preferences.SfPIOGrid2(i, SfPIOGrid_IntervalColumn).Text
            PIOIntervalDevice3Line_Buffer(i) = Preferences.SfPIOGrid3(i, SfPIOGrid_IntervalColumn).Text

            PIODurationDevice1Line_Buffer(i) = Preferences.SfPIOGrid1(i, SfPIOGrid_DurationColumn).Text
            PIODurationDevice2Line_Buffer(i) = Preferences.SfPIOGrid2(i, SfPIOGrid_DurationColumn).Text
            PIODurationDevice3Line_Buffer(i) = Preferences.SfPIOGrid3(i, SfPIOGrid_DurationColumn).Text

        Next

    End Sub

    ''' <summary>
    ''' Writes the whole copy buffer into the current user's GPIO key, overwriting what is stored
    ''' there. Each SetValue is a separate write, so an exception partway leaves the earlier values
    ''' saved and the later ones unchanged.
    ''' </summary>
    Public Sub PasteGPIOsFromCopyBuffer_ToRegistry()

        ' CStr of a Boolean gives "True" or "False", the same text that ResetGPIORegistry writes,
        ' so saved and reset values share one format.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive1", CStr(PIOActive1_Buffer))
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive2", CStr(PIOActive2_Buffer))
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive3", CStr(PIOActive3_Buffer))

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port1", PIODirectionDevice1Port1_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port2", PIODirectionDevice1Port2_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port3", PIODirectionDevice1Port3_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port1", PIODirectionDevice2Port1_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port2", PIODirectionDevice2Port2_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port3", PIODirectionDevice2Port3_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port1", PIODirectionDevice3Port1_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port2", PIODirectionDevice3Port2_Buffer)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port3", PIODirectionDevice3Port3_Buffer)

        For i = 1 To 24

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), PIOFunctionDevice1Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), PIOFunctionDevice2Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), PIOFunctionDevice3Line_Buffer(i))

            ' Invert flags are written as the literal strings "True" and "False", matching the
            ' text form of the Active flags and of the registry reset.
            If PIOInvertDevice1Line_Buffer(i) Then : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice1Line" & CStr(i), "True")
            Else : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice1Line" & CStr(i), "False") : End If
            If PIOInvertDevice2Line_Buffer(i) Then : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice2Line" & CStr(i), "True")
            Else : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice2Line" & CStr(i), "False") : End If
            If PIOInvertDevice3Line_Buffer(i) Then : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice3Line" & CStr(i), "True")
            Else : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice3Line" & CStr(i), "False") : End If

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice1Line" & CStr(i), PIOIntervalDevice1Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice2Line" & CStr(i), PIOIntervalDevice2Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice3Line" & CStr(i), PIOIntervalDevice3Line_Buffer(i))

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice1Line" & CStr(i), PIODurationDevice1Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice2Line" & CStr(i), PIODurationDevice2Line_Buffer(i))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice3Line" & CStr(i), PIODurationDevice3Line_Buffer(i))

        Next

    End Sub

    ''' <summary>
    ''' Copies the copy buffer into the playlist-level variables. Nothing is written to the registry
    ''' and the grids are not updated here.
    ''' </summary>
    Public Sub PasteGPIOsFromCopyBuffer_ToPlaylistBuffer()

        PIOActive1 = PIOActive1_Buffer
        PIOActive2 = PIOActive2_Buffer
        PIOActive3 = PIOActive3_Buffer

        PIODirectionDevice1Port1 = PIODirectionDevice1Port1_Buffer
        PIODirectionDevice1Port2 = PIODirectionDevice1Port2_Buffer
        PIODirectionDevice1Port3 = PIODirectionDevice1Port3_Buffer
        PIODirectionDevice2Port1 = PIODirectionDevice2Port1_Buffer
        PIODirectionDevice2Port2 = PIODirectionDevice2Port2_Buffer
        PIODirectionDevice2Port3 = PIODirectionDevice2Port3_Buffer
        PIODirectionDevice3Port1 = PIODirectionDevice3Port1_Buffer
        PIODirectionDevice3Port2 = PIODirectionDevice3Port2_Buffer
        PIODirectionDevice3Port3 = PIODirectionDevice3Port3_Buffer

        ' Values are copied element by element into the existing playlist arrays rather than
        ' replacing them with the buffer's arrays. Each array must already have room for index 24.
        For i = 1 To 24

            PIOFunctionDevice1Line(i) = PIOFunctionDevice1Line_Buffer(i)
            PIOFunctionDevice2Line(i) = PIOFunctionDevice2Line_Buffer(i)
            PIOFunctionDevice3Line(i) = PIOFunctionDevice3Line_Buffer(i)

            PIOInvertDevice1Line(i) = PIOInvertDevice1Line_Buffer(i)
            PIOInvertDevice2Line(i) = PIOInvertDevice2Line_Buffer(i)
            PIOInvertDevice3Line(i) = PIOInvertDevice3Line_Buffer(i)

            PIOIntervalDevice1Line(i) = PIOIntervalDevice1Line_Buffer(i)
            PIOIntervalDevice2Line(i) = PIOIntervalDevice2Line_Buffer(i)
            PIOIntervalDevice3Line(i) = PIOIntervalDevice3Line_Buffer(i)

            PIODurationDevice1Line(i) = PIODurationDevice1Line_Buffer(i)
            PIODurationDevice2Line(i) = PIODurationDevice2Line_Buffer(i)
            PIODurationDevice3Line(i) = PIODurationDevice3Line_Buffer(i)

        Next

    End Sub

    ''' <summary>
    ''' Copies the copy buffer into Preset_TempBuffer only. The playlist variables, the registry and
    ''' the grids are left as they are.
    ''' </summary>
    Public Sub PasteGPIOsFromCopyBuffer_ToPresetTempBuffer()

        Preset_TempBuffer.PIOActive1 = PIOActive1_Buffer
        Preset_TempBuffer.PIOActive2 = PIOActive2_Buffer
        Preset_TempBuffer.PIOActive3 = PIOActive3_Buffer

        Preset_TempBuffer.PIODirectionDevice1Port1 = PIODirectionDevice1Port1_Buffer
        Preset_TempBuffer.PIODirectionDevice1Port2 = PIODirectionDevice1Port2_Buffer
        Preset_TempBuffer.PIODirectionDevice1Port3 = PIODirectionDevice1Port3_Buffer
        Preset_TempBuffer.PIODirectionDevice2Port1 = PIODirectionDevice2Port1_Buffer
        Preset_TempBuffer.PIODirectionDevice2Port2 = PIODirectionDevice2Port2_Buffer
        Preset_TempBuffer.PIODirectionDevice2Port3 = PIODirectionDevice2Port3_Buffer
        Preset_TempBuffer.PIODirectionDevice3Port1 = PIODirectionDevice3Port1_Buffer
        Preset_TempBuffer.PIODirectionDevice3Port2 = PIODirectionDevice3Port2_Buffer
        Preset_TempBuffer.PIODirectionDevice3Port3 = PIODirectionDevice3Port3_Buffer

        ' Preset_TempBuffer's line arrays are filled element by element and must already hold
        ' index 24.
        For i = 1 To 24

            Preset_TempBuffer.PIOFunctionDevice1Line(i) = PIOFunctionDevice1Line_Buffer(i)
            Preset_TempBuffer.PIOFunctionDevice2Line(i) = PIOFunctionDevice2Line_Buffer(i)
            Preset_TempBuffer.PIOFunctionDevice3Line(i) = PIOFunctionDevice3Line_Buffer(i)

            Preset_TempBuffer.PIOInvertDevice1Line(i) = PIOInvertDevice1Line_Buffer(i)
            Preset_TempBuffer.PIOInvertDevice2Line(i) = PIOInvertDevice2Line_Buffer(i)
            Preset_TempBuffer.PIOInvertDevice3Line(i) = PIOInvertDevice3Line_Buffer(i)

            Preset_TempBuffer.PIOIntervalDevice1Line(i) = PIOIntervalDevice1Line_Buffer(i)
            Preset_TempBuffer.PIOIntervalDevice2Line(i) = PIOIntervalDevice2Line_Buffer(i)
            Preset_TempBuffer.PIOIntervalDevice3Line(i) = PIOIntervalDevice3Line_Buffer(i)

            Preset_TempBuffer.PIODurationDevice1Line(i) = PIODurationDevice1Line_Buffer(i)
            Preset_TempBuffer.PIODurationDevice2Line(i) = PIODurationDevice2Line_Buffer(i)
            Preset_TempBuffer.PIODurationDevice3Line(i) = PIODurationDevice3Line_Buffer(i)

        Next

    End Sub

    ''' <summary>
    ''' Brings all three devices to a starting state: device-wide direction and line calls first,
    ''' then per-line output flags, status text, invert, interval and duration. Every device is
    ''' prepared whether or not its Active flag is set.
    ''' </summary>
    Public Sub SetPIOParameters()
        Dim index As Integer

        Call MatchPIODirections()
        Call InitializePortDirections(1)
        Call InitializePortDirections(2)
        Call InitializePortDirections(3)
        Call ResetLines(1)
        Call ResetLines(2)
        Call ResetLines(3)

        For index = 1 To 24

            GPOIsActiveDevice1(index) = 0 'Resets each line to OFF to start...
            GPOIsActiveDevice2(index) = 0 'Resets each line to OFF to start...
            GPOIsActiveDevice3(index) = 0 'Resets each line to OFF to start...

            ' Clearing the status cell means no line shows a state left over from before these
            ' parameters were applied.
            Preferences.SfPIOGrid1(index, SfPIOGrid_StatusColumn).Text = ""
            Preferences.SfPIOGrid2(index, SfPIOGrid_StatusColumn).Text = ""
            Preferences.SfPIOGrid3(index, SfPIOGrid_StatusColumn).Text = ""
            Call SfPIOGrid_SetInverseStatus(1, index)
            Call SfPIOGrid_SetInverseStatus(2, index)
            Call SfPIOGrid_SetInverseStatus(3, index)

            Call SfPIOGrid_SetIntervalTimes(1, index)   'Sets the intervals to the boxes values after loading the registry...
            Call SfPIOGrid_SetIntervalTimes(2, index)   'Sets the intervals to the boxes values after loading the registry...
            Call SfPIOGrid_SetIntervalTimes(3, index)   'Sets the intervals to the boxes values after loading the registry...
            Call SfPIOGrid_SetDurationTimes(1, index)   'Sets the durations to the boxes values after loading the registry...
            Call SfPIOGrid_SetDurationTimes(2, index)   'Sets the durations to the boxes values after loading the registry...
            Call SfPIOGrid_SetDurationTimes(3, index)   'Sets the durations to the boxes values after loading the registry...

        Next index

    End Sub

    ''' <summary>
    ''' Sets the three ports of a device to the directions shown on the first row of each port (1, 9
    ''' and 17) of its grid.
    ''' </summary>
    Public Sub InitializePortDirections(device As Short)
        Dim grid As Syncfusion.Windows.Forms.Grid.GridControl = Choose(device, Preferences.SfPIOGrid1, Preferences.SfPIOGrid2, Preferences.SfPIOGrid3)
        If grid Is Nothing Then Exit Sub
        For port As Integer = 1 To 3
            SetIODirection(device, port, grid((port - 1) * 8 + 1, SfPIOGrid_DirectionColumn).Text)
        Next
    End Sub

    ''' <summary>
    ''' Marks every line of a device inactive and drives its OUT lines to the idle level (off, or on
    ''' when inverted).
    ''' </summary>
    Public Sub ResetLines(device As Short)
        For line As Integer = 1 To 24
            Select Case device
                Case 1 : GPOIsActiveDevice1(line) = False
                Case 2 : GPOIsActiveDevice2(line) = False
                Case 3 : GPOIsActiveDevice3(line) = False
            End Select
            SfPIOGrid_SetInverseStatus(device, line)
        Next
    End Sub

    ''' <summary>
    ''' Takes the interval and duration times of the eight lines of a port (1 to 3) from its grid
    ''' rows again, after a change of direction has rewritten them.
    ''' </summary>
    Public Sub ResetPortTimes(device As Short, port As Integer)
        For line As Integer = (port - 1) * 8 + 1 To port * 8
            SfPIOGrid_SetIntervalTimes(device, line)
            SfPIOGrid_SetDurationTimes(device, line)
        Next
    End Sub

    ''' <summary>
    ''' Stores, for lines firstline to lastline of a device, the values a new port direction gives
    ''' their grid rows: interval and duration "Hold" for OUT and "-" otherwise, and function "-"
    ''' when the direction is "-". scope is "Preset", "Playlist" or "Global" (the registry).
    ''' </summary>
    Public Sub SetDefaultDirectionParams(scope As String, device As Short, firstline As Integer, lastline As Integer, direction As String)
        Dim value As String = If(direction = "OUT", "Hold", "-")
        Dim key As String = "HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO"
        For line As Short = firstline To lastline
            Select Case scope & device
                Case "Preset1"
                    Preset_TempBuffer.PIOIntervalDevice1Line(line) = value : Preset_TempBuffer.PIODurationDevice1Line(line) = value
                    If direction = "-" Then Preset_TempBuffer.PIOFunctionDevice1Line(line) = "-"
                Case "Preset2"
                    Preset_TempBuffer.PIOIntervalDevice2Line(line) = value : Preset_TempBuffer.PIODurationDevice2Line(line) = value
                    If direction = "-" Then Preset_TempBuffer.PIOFunctionDevice2Line(line) = "-"
                Case "Preset3"
                    Preset_TempBuffer.PIOIntervalDevice3Line(line) = value : Preset_TempBuffer.PIODurationDevice3Line(line) = value
                    If direction = "-" Then Preset_TempBuffer.PIOFunctionDevice3Line(line) = "-"
                Case "Playlist1"
                    PIOIntervalDevice1Line(line) = value : PIODurationDevice1Line(line) = value
                    If direction = "-" Then PIOFunctionDevice1Line(line) = "-"
                Case "Playlist2"
                    PIOIntervalDevice2Line(line) = value : PIODurationDevice2Line(line) = value
                    If direction = "-" Then PIOFunctionDevice2Line(line) = "-"
                Case "Playlist3"
                    PIOIntervalDevice3Line(line) = value : PIODurationDevice3Line(line) = value
                    If direction = "-" Then PIOFunctionDevice3Line(line) = "-"
                Case "Global1", "Global2", "Global3"
                    My.Computer.Registry.SetValue(key, "PIOIntervalDevice" & device & "Line" & line, value)
                    My.Computer.Registry.SetValue(key, "PIODurationDevice" & device & "Line" & line, value)
                    If direction = "-" Then My.Computer.Registry.SetValue(key, "PIOFunctionDevice" & device & "Line" & line, "-")
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns one device's playlist values to defaults: inactive, invert off, and "-" for every
    ''' direction, function, interval and duration. The other two devices are left unchanged.
    ''' </summary>
    Public Sub ResetGPIOPlaylistBuffer(devicenumber As Integer)

        SystemMessages.AddSystemMessage("Initializing GPIO device " & devicenumber.ToString & " Playlist Buffer...", "System")

        ' A device number other than 1, 2 or 3 matches no Case, so nothing is reset, though the
        ' message above is still logged.
        Select Case devicenumber

            Case 1

                PIOActive1 = False  '| Presence of output and input devices that can be used depending on the program's need
                ' "-" marks an unset value here, in ResetGPIOPresetTempBuffer and in
                ' ResetGPIORegistry. Keep the three in step so a reset device reads the same from
                ' every store.
                PIODirectionDevice1Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice1Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice1Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    PIOFunctionDevice1Line(i) = "-"
                    PIOInvertDevice1Line(i) = False
                    PIOIntervalDevice1Line(i) = "-"
                    PIODurationDevice1Line(i) = "-"
                Next

            Case 2

                PIOActive2 = False  '| Presence of output and input devices that can be used depending on the program's need
                PIODirectionDevice2Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice2Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice2Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    PIOFunctionDevice2Line(i) = "-"
                    PIOInvertDevice2Line(i) = False
                    PIOIntervalDevice2Line(i) = "-"
                    PIODurationDevice2Line(i) = "-"
                Next

            Case 3

                PIOActive3 = False  '| Presence of output and input devices that can be used depending on the program's need
                PIODirectionDevice3Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice3Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                PIODirectionDevice3Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    PIOFunctionDevice3Line(i) = "-"
                    PIOInvertDevice3Line(i) = False
                    PIOIntervalDevice3Line(i) = "-"
                    PIODurationDevice3Line(i) = "-"
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Returns one device's values in Preset_TempBuffer to the same defaults used for the playlist.
    ''' The other devices in the preset stay as they are.
    ''' </summary>
    Public Sub ResetGPIOPresetTempBuffer(devicenumber As Integer)

        SystemMessages.AddSystemMessage("Initializing GPIO device " & devicenumber.ToString & " Preset Buffer...", "System")

        ' As in ResetGPIOPlaylistBuffer, a device number outside 1 to 3 resets nothing but still
        ' logs the message.
        Select Case devicenumber

            Case 1

                Preset_TempBuffer.PIOActive1 = False  '| Presence of output and input devices that can be used depending on the program's need
                Preset_TempBuffer.PIODirectionDevice1Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice1Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice1Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    Preset_TempBuffer.PIOFunctionDevice1Line(i) = "-"
                    Preset_TempBuffer.PIOInvertDevice1Line(i) = False
                    Preset_TempBuffer.PIOIntervalDevice1Line(i) = "-"
                    Preset_TempBuffer.PIODurationDevice1Line(i) = "-"
                Next

            Case 2

                Preset_TempBuffer.PIOActive2 = False  '| Presence of output and input devices that can be used depending on the program's need
                Preset_TempBuffer.PIODirectionDevice2Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice2Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice2Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    Preset_TempBuffer.PIOFunctionDevice2Line(i) = "-"
                    Preset_TempBuffer.PIOInvertDevice2Line(i) = False
                    Preset_TempBuffer.PIOIntervalDevice2Line(i) = "-"
                    Preset_TempBuffer.PIODurationDevice2Line(i) = "-"
                Next

            Case 3

                Preset_TempBuffer.PIOActive3 = False  '| Presence of output and input devices that can be used depending on the program's need
                Preset_TempBuffer.PIODirectionDevice3Port1 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice3Port2 = "-" '| Defines that the 24 inputs OR 24 outputs can be used
                Preset_TempBuffer.PIODirectionDevice3Port3 = "-" '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    Preset_TempBuffer.PIOFunctionDevice3Line(i) = "-"
                    Preset_TempBuffer.PIOInvertDevice3Line(i) = False
                    Preset_TempBuffer.PIOIntervalDevice3Line(i) = "-"
                    Preset_TempBuffer.PIODurationDevice3Line(i) = "-"
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Writes the defaults for one device into the saved user settings, overwriting what was
    ''' stored. The playlist and preset values in memory are not changed.
    ''' </summary>
    Public Sub ResetGPIORegistry(devicenumber As Integer)

        SystemMessages.AddSystemMessage("Initializing GPIO device " & devicenumber.ToString & " Global Buffer...", "System")

        ' A device number outside 1 to 3 writes nothing to the registry but still logs the
        ' message.
        Select Case devicenumber

            Case 1

                ' "False" is written as text, the same form CStr produces when the copy buffer is
                ' saved, so both paths store identical strings.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive1", "False") '| Presence of output and input devices that can be used depending on the program's need
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port1", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port2", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port3", "-") '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice1Line" & CStr(i), "False")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice1Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice1Line" & CStr(i), "-")
                Next

            Case 2

                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive2", "False") '| Presence of output and input devices that can be used depending on the program's need
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port1", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port2", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port3", "-") '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice2Line" & CStr(i), "False")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice2Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice2Line" & CStr(i), "-")
                Next

            Case 3

                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive3", "False") '| Presence of output and input devices that can be used depending on the program's need
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port1", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port2", "-") '| Defines that the 24 inputs OR 24 outputs can be used
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port3", "-") '| Defines that the 24 inputs OR 24 outputs can be used

                For i = 1 To 24
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice3Line" & CStr(i), "False")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice3Line" & CStr(i), "-")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice3Line" & CStr(i), "-")
                Next

        End Select

    End Sub

End Module
