' Loads the general-purpose I/O settings of three devices, 24 lines each, into the three PIO grids
' and active check boxes of the Preferences form. The settings come from a preset buffer, from
' module-level playlist values or from the registry. Each loader writes port directions on rows 1,
' 9 and 17, then each line's function, invert, interval and duration, and sets the GPI line-state
' arrays from the invert flags. It then calls SetPIOParameters and sets the active check boxes
' last. CopyPIOsToPresetTempBuffer fills Preset_TempBuffer without touching the form, so a preset
' reaches the grids by calling it and then SetPIOsFromPresetTempBuffer.
Partial Module GPIO

#Region " PIO VARIABLES "

    ' Device activation on front end

    ' PIO port direction

    ' GPI line state

    ' PIO line settings

#End Region

#Region " SF GRID "

    ' PIO Grid

#End Region

    ''' <summary>
    ''' Reads every PIO setting from Preset_TempBuffer into the form, so the buffer must already be
    ''' filled, for example by CopyPIOsToPresetTempBuffer. The order is fixed: all grid cells are
    ''' written first, SetPIOParameters runs next, and the three active check boxes change last.
    ''' </summary>
    Public Sub SetPIOsFromPresetTempBuffer()

        ' All grid and check-box references below resolve against the Preferences form through
        ' this With block, as in the other two loaders.
        With Preferences

            ' Set PIO directions
            .SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice1Port1
            .SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice1Port2
            .SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice1Port3
            .SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice2Port1
            .SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice2Port2
            .SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice2Port3
            .SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice3Port1
            .SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice3Port2
            .SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text = Preset_TempBuffer.PIODirectionDevice3Port3

            'Set PIO Function
            For i As Int16 = 1 To 24
                ' Rows run from 1 to 24 and index the buffer arrays directly, so each per-line
                ' array must accept index 24; index 0 is never read.
                .SfPIOGrid1(i, SfPIOGrid_FunctionColumn).Text = Preset_TempBuffer.PIOFunctionDevice1Line(i)
                .SfPIOGrid2(i, SfPIOGrid_FunctionColumn).Text = Preset_TempBuffer.PIOFunctionDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_FunctionColumn).Text = Preset_TempBuffer.PIOFunctionDevice3Line(i)

                'Set PIO invert
                If Preset_TempBuffer.PIOInvertDevice1Line(i) = True Then
                    ' The invert flag goes both into the grid's check cell and into
                    ' GPILineStateDevice1, so the recorded state of line i starts equal to its
                    ' invert setting. The same pattern repeats for devices 2 and 3.
                    .SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice1(i) = True
                Else
                    .SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice1(i) = False
                End If

                If Preset_TempBuffer.PIOInvertDevice2Line(i) = True Then
                    .SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice2(i) = True
                Else
                    .SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice2(i) = False
                End If

                If Preset_TempBuffer.PIOInvertDevice3Line(i) = True Then
                    .SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice3(i) = True
                Else
                    .SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice3(i) = False
                End If

                'Set PIO intervals and durations
                .SfPIOGrid1(i, SfPIOGrid_IntervalColumn).Text = Preset_TempBuffer.PIOIntervalDevice1Line(i)
                ' Intervals and durations are copied into the grid as text, with no parsing or
                ' range check at this point.
                .SfPIOGrid2(i, SfPIOGrid_IntervalColumn).Text = Preset_TempBuffer.PIOIntervalDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_IntervalColumn).Text = Preset_TempBuffer.PIOIntervalDevice3Line(i)
                .SfPIOGrid1(i, SfPIOGrid_DurationColumn).Text = Preset_TempBuffer.PIODurationDevice1Line(i)
                .SfPIOGrid2(i, SfPIOGrid_DurationColumn).Text = Preset_TempBuffer.PIODurationDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_DurationColumn).Text = Preset_TempBuffer.PIODurationDevice3Line(i)
            Next i

            ' Set the array PIO parameters
            SetPIOParameters()

            ' Set Active device
            .chkPIODeviceActive1.Checked = Preset_TempBuffer.PIOActive1
            .chkPIODeviceActive2.Checked = Preset_TempBuffer.PIOActive2
            .chkPIODeviceActive3.Checked = Preset_TempBuffer.PIOActive3

        End With

    End Sub

    ''' <summary>
    ''' Copies every PIO field of SourcePreset into Preset_TempBuffer one value at a time. It does
    ''' not touch the grids, the line-state arrays or SetPIOParameters, so the form changes only
    ''' when SetPIOsFromPresetTempBuffer runs afterwards. SourcePreset is passed ByRef but is only
    ''' read.
    ''' </summary>
    Public Sub CopyPIOsToPresetTempBuffer(ByRef SourcePreset As ClassPreset)

        ' Set PIO directions
        Preset_TempBuffer.PIODirectionDevice1Port1 = SourcePreset.PIODirectionDevice1Port1
        ' Nine direction values, three ports for each of three devices, match the rows 1, 9 and 17
        ' that the loaders write.
        Preset_TempBuffer.PIODirectionDevice1Port2 = SourcePreset.PIODirectionDevice1Port2
        Preset_TempBuffer.PIODirectionDevice1Port3 = SourcePreset.PIODirectionDevice1Port3
        Preset_TempBuffer.PIODirectionDevice2Port1 = SourcePreset.PIODirectionDevice2Port1
        Preset_TempBuffer.PIODirectionDevice2Port2 = SourcePreset.PIODirectionDevice2Port2
        Preset_TempBuffer.PIODirectionDevice2Port3 = SourcePreset.PIODirectionDevice2Port3
        Preset_TempBuffer.PIODirectionDevice3Port1 = SourcePreset.PIODirectionDevice3Port1
        Preset_TempBuffer.PIODirectionDevice3Port2 = SourcePreset.PIODirectionDevice3Port2
        Preset_TempBuffer.PIODirectionDevice3Port3 = SourcePreset.PIODirectionDevice3Port3

        'Set PIO Function
        For i As Int16 = 1 To 24

            ' Elements are assigned into the buffer's existing arrays rather than replacing the
            ' arrays, so the arrays of both presets must already hold index 24.
            Preset_TempBuffer.PIOFunctionDevice1Line(i) = SourcePreset.PIOFunctionDevice1Line(i)
            Preset_TempBuffer.PIOFunctionDevice2Line(i) = SourcePreset.PIOFunctionDevice2Line(i)
            Preset_TempBuffer.PIOFunctionDevice3Line(i) = SourcePreset.PIOFunctionDevice3Line(i)

            'Set PIO invert
            Preset_TempBuffer.PIOInvertDevice1Line(i) = SourcePreset.PIOInvertDevice1Line(i)
            Preset_TempBuffer.PIOInvertDevice2Line(i) = SourcePreset.PIOInvertDevice2Line(i)
            Preset_TempBuffer.PIOInvertDevice3Line(i) = SourcePreset.PIOInvertDevice3Line(i)

            'Set PIO intervals and durations
            Preset_TempBuffer.PIOIntervalDevice1Line(i) = SourcePreset.PIOIntervalDevice1Line(i)
            Preset_TempBuffer.PIOIntervalDevice2Line(i) = SourcePreset.PIOIntervalDevice2Line(i)
            Preset_TempBuffer.PIOIntervalDevice3Line(i) = SourcePreset.PIOIntervalDevice3Line(i)
            Preset_TempBuffer.PIODurationDevice1Line(i) = SourcePreset.PIODurationDevice1Line(i)
            Preset_TempBuffer.PIODurationDevice2Line(i) = SourcePreset.PIODurationDevice2Line(i)
            Preset_TempBuffer.PIODurationDevice3Line(i) = SourcePreset.PIODurationDevice3Line(i)
        Next i

        ' Set Active device
        Preset_TempBuffer.PIOActive1 = SourcePreset.PIOActive1
        Preset_TempBuffer.PIOActive2 = SourcePreset.PIOActive2
        Preset_TempBuffer.PIOActive3 = SourcePreset.PIOActive3

    End Sub

    ''' <summary>
    ''' Takes the same steps in the same order as SetPIOsFromPresetTempBuffer. The source is the
    ''' unqualified PIO variables (PIODirectionDevice1Port1, PIOFunctionDevice1Line and so on)
    ''' instead of a preset object, so those variables must be loaded before this is called.
    ''' </summary>
    Public Sub SetPIOsFromPlaylistBuffer()

        With Preferences

            ' Set PIO directions
            .SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice1Port1
            .SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice1Port2
            .SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice1Port3
            .SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice2Port1
            .SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice2Port2
            .SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice2Port3
            .SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice3Port1
            .SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice3Port2
            .SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text = PIODirectionDevice3Port3

            'Set PIO Function
            For i As Int16 = 1 To 24
                .SfPIOGrid1(i, SfPIOGrid_FunctionColumn).Text = PIOFunctionDevice1Line(i)
                .SfPIOGrid2(i, SfPIOGrid_FunctionColumn).Text = PIOFunctionDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_FunctionColumn).Text = PIOFunctionDevice3Line(i)

                'Set PIO invert
                If PIOInvertDevice1Line(i) = True Then
                    ' Grid cell and line state are set together here as well, so the line state
                    ' always matches the invert check box after loading.
                    .SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice1(i) = True
                Else
                    .SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice1(i) = False
                End If

                If PIOInvertDevice2Line(i) = True Then
                    .SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice2(i) = True
                Else
                    .SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice2(i) = False
                End If

                If PIOInvertDevice3Line(i) = True Then
                    .SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue = True
                    GPILineStateDevice3(i) = True
                Else
                    .SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue = False
                    GPILineStateDevice3(i) = False
                End If

                'Set PIO intervals and durations
                .SfPIOGrid1(i, SfPIOGrid_IntervalColumn).Text = PIOIntervalDevice1Line(i)
                .SfPIOGrid2(i, SfPIOGrid_IntervalColumn).Text = PIOIntervalDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_IntervalColumn).Text = PIOIntervalDevice3Line(i)
                .SfPIOGrid1(i, SfPIOGrid_DurationColumn).Text = PIODurationDevice1Line(i)
                .SfPIOGrid2(i, SfPIOGrid_DurationColumn).Text = PIODurationDevice2Line(i)
                .SfPIOGrid3(i, SfPIOGrid_DurationColumn).Text = PIODurationDevice3Line(i)
            Next i

            ' Set the array PIO parameters
            SetPIOParameters()

            ' Set Active device
            .chkPIODeviceActive1.Checked = PIOActive1
            .chkPIODeviceActive2.Checked = PIOActive2
            .chkPIODeviceActive3.Checked = PIOActive3

        End With

    End Sub

    ''' <summary>
    ''' Loads the same settings from the GPIO key under HKEY_CURRENT_USER. Registry.GetValue returns
    ''' the supplied default when a value name is missing from an existing key: "-" for directions
    ''' and functions, "Hold" for intervals and durations, and "False" for invert and active. If the
    ''' key itself does not exist, GetValue returns Nothing instead.
    ''' </summary>
    Public Sub SetPIOsFromRegistry()

        With Preferences

            ' Set PIO directions
            .SfPIOGrid1(1, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port1", "-")
            .SfPIOGrid1(9, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port2", "-")
            .SfPIOGrid1(17, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port3", "-")

            .SfPIOGrid2(1, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port1", "-")
            .SfPIOGrid2(9, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port2", "-")
            .SfPIOGrid2(17, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port3", "-")

            .SfPIOGrid3(1, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port1", "-")
            .SfPIOGrid3(9, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port2", "-")
            ' Each GetValue result is an Object assigned to Text, so the value is converted to a
            ' string implicitly.
            .SfPIOGrid3(17, SfPIOGrid_DirectionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port3", "-")

            'Set PIO Function
            Dim StringInvert As String

            For i As Int32 = 1 To 24
                .SfPIOGrid1(i, SfPIOGrid_FunctionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "-")
                .SfPIOGrid2(i, SfPIOGrid_FunctionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "-")
                .SfPIOGrid3(i, SfPIOGrid_FunctionColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "-")

                'Set PIO invert
                StringInvert = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice1Line" & CStr(i), "False"), String)
                ' The stored string goes through Convert_String_To_Boolean, so "1" or "True"
                ' checks the cell. Any other text leaves the cell unchecked instead of raising a
                ' conversion error.
                .SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue = Convert_String_To_Boolean(StringInvert)
                ' The line state is read back from the cell just written, so it equals the grid
                ' value exactly, as in the other two loaders.
                If CBool(.SfPIOGrid1(i, SfPIOGrid_InvertColumn).CellValue) = True Then
                    GPILineStateDevice1(i) = True
                Else
                    GPILineStateDevice1(i) = False
                End If

                StringInvert = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice2Line" & CStr(i), "False"), String)
                .SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue = Convert_String_To_Boolean(StringInvert)
                If CBool(.SfPIOGrid2(i, SfPIOGrid_InvertColumn).CellValue) = True Then
                    GPILineStateDevice2(i) = True
                Else
                    GPILineStateDevice2(i) = False
                End If

                StringInvert = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice3Line" & CStr(i), "False"), String)
                .SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue = Convert_String_To_Boolean(StringInvert)
                If CBool(.SfPIOGrid3(i, SfPIOGrid_InvertColumn).CellValue) = True Then
                    GPILineStateDevice3(i) = True
                Else
                    GPILineStateDevice3(i) = False
                End If

                'Set PIO intervals and durations
                .SfPIOGrid1(i, SfPIOGrid_IntervalColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice1Line" & CStr(i), "Hold")
                ' A missing interval or duration falls back to "Hold", unlike the "-" default used
                ' for directions and functions.
                .SfPIOGrid2(i, SfPIOGrid_IntervalColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice2Line" & CStr(i), "Hold")
                .SfPIOGrid3(i, SfPIOGrid_IntervalColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice3Line" & CStr(i), "Hold")
                .SfPIOGrid1(i, SfPIOGrid_DurationColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice1Line" & CStr(i), "Hold")
                .SfPIOGrid2(i, SfPIOGrid_DurationColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice2Line" & CStr(i), "Hold")
                .SfPIOGrid3(i, SfPIOGrid_DurationColumn).Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice3Line" & CStr(i), "Hold")
            Next i

            ' Set the array PIO parameters
            SetPIOParameters()

            ' Set Active devices
            .chkPIODeviceActive1.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive1", "False"))
            ' These use CBool directly instead of Convert_String_To_Boolean. A stored "True",
            ' "False" or numeric string converts, while other text raises InvalidCastException,
            ' and a Nothing result from a missing key converts to False.
            .chkPIODeviceActive2.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive2", "False"))
            .chkPIODeviceActive3.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOActive3", "False"))

        End With

    End Sub

    ''' <summary>
    ''' Maps a stored invert string to Boolean. "1" and "True" give True. "2", "False" and every
    ''' unmatched value, such as "0" or lowercase "true" under the default binary comparison, give
    ''' False through the initial ReturnValue.
    ''' </summary>
    Private Function Convert_String_To_Boolean(value As String) As Boolean

        Dim ReturnValue As Boolean = False

        Select Case value
            Case "1"
                ReturnValue = True
            ' "2" is listed explicitly but gives the same False as the unmatched default.
            Case "2"
                ReturnValue = False
            Case "True"
                ReturnValue = True
            Case "False"
                ReturnValue = False
        End Select
        Return ReturnValue
    End Function

End Module
