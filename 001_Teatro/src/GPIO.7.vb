' Renumbers the "Start/Stop Channel N" functions set on the 24 lines of each of three GPIO devices
' when channel numbers shift, so that each line keeps following the same channel. One method
' lowers every number at or above a start channel by one and clears lines that name the channel
' just below it. The other method raises every number at or above the start channel by one and
' clears any line that would pass 64. Both edit only one store, picked by the radio buttons on the
' Preferences form: the preset temporary buffer, the module's playlist arrays, or the GPIO values
' under HKEY_CURRENT_USER. With update set, each method then reapplies that store to the PIOs and
' redraws the channel grid; with update False the store is edited but not applied or redrawn.
Partial Module GPIO

    'Move GPIO settings triggering a specific channel up for this channel
    Public Sub Move_GPIO_Channel_Functions_Up(ByVal startchannel As Short, ByVal update As Boolean)
        ' Entries at or above startchannel move to the next lower number, and the entry naming
        ' startchannel - 1 is cleared to "-". For example, with startchannel 10, "Start/Stop
        ' Channel 9" becomes "-", "Start/Stop Channel 12" becomes "Start/Stop Channel 11", and
        ' "Start/Stop Channel 5" stays as it is. Lines that hold "-" or any other function are not
        ' changed.
        Dim line As Short = 1
        ' Holds the shifted channel number; it is set before each read, so its starting value is
        ' never used.
        Dim newvalue As Integer = 0

        ' A start above 64 returns at once, so not even the entry for startchannel - 1 is cleared,
        ' and no store is reapplied or redrawn.
        If startchannel > 64 Then
            Exit Sub
        End If


        ' The ElseIf chain edits exactly one store, the one whose radio button is checked; if none
        ' of the three buttons is checked, the method changes nothing.
        If My.Forms.Preferences.rbtnPIOPreset.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Preset based.
                ' The Contains test skips "-" and other functions before any parsing, so only
                ' channel entries reach CInt.
                If Preset_TempBuffer.PIOFunctionDevice1Line(line).Contains("Start/Stop Channel") Then
                    ' This check comes before the renumbering. Once channel startchannel drops to
                    ' startchannel - 1, a line still naming startchannel - 1 would follow
                    ' whichever channel moved into that slot, so the line is cleared instead.
                    If Preset_TempBuffer.PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        Preset_TempBuffer.PIOFunctionDevice1Line(line) = "-"
                    Else
                        ' The channel number is read from the last two characters of the text. A
                        ' one-digit channel gives a space and the digit, such as " 7", and a
                        ' two-digit channel gives "12"; any number from 1 to 64 fits in two
                        ' characters.
                        If CInt(Preset_TempBuffer.PIOFunctionDevice1Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice1Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice1Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice1Line(line).Length - 2, 2)) - 1
                            ' This branch is only reached when an entry naming channel 1 is
                            ' shifted, which needs startchannel 1 or lower. That gives 1 - 1 = 0,
                            ' and values below 1 are cleared rather than written.
                            If newvalue < 1 Then
                                Preset_TempBuffer.PIOFunctionDevice1Line(line) = "-"
                            Else
                                ' The number is written back in the same "Start/Stop Channel N"
                                ' form with no padding, so the two-character read still finds it
                                ' next time.
                                Preset_TempBuffer.PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24
                ' Device 2 follows the same rules as device 1: clear the entry for startchannel -
                ' 1, then lower any number at or above startchannel.
                If Preset_TempBuffer.PIOFunctionDevice2Line(line).Contains("Start/Stop Channel") Then
                    If Preset_TempBuffer.PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        Preset_TempBuffer.PIOFunctionDevice2Line(line) = "-"
                    Else
                        If CInt(Preset_TempBuffer.PIOFunctionDevice2Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice2Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice2Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice2Line(line).Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                Preset_TempBuffer.PIOFunctionDevice2Line(line) = "-"
                            Else
                                Preset_TempBuffer.PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24
                ' Device 3's 24 lines get the same clear-then-decrement treatment.
                If Preset_TempBuffer.PIOFunctionDevice3Line(line).Contains("Start/Stop Channel") Then
                    If Preset_TempBuffer.PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        Preset_TempBuffer.PIOFunctionDevice3Line(line) = "-"
                    Else
                        If CInt(Preset_TempBuffer.PIOFunctionDevice3Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice3Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice3Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice3Line(line).Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                Preset_TempBuffer.PIOFunctionDevice3Line(line) = "-"
                            Else
                                Preset_TempBuffer.PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            ' So far the preset buffer has only been changed in memory. With update set, it is
            ' applied to the PIOs and the grid is redrawn; with update False, both steps are left
            ' to the caller.
            If update Then
                ' Reapplies from Preset_TempBuffer, the store that was just edited, so the PIOs
                ' match the renumbered channels.
                SetPIOsFromPresetTempBuffer()
                SfPIOGrid_UpdateChannelGrid()
            End If
        ElseIf My.Forms.Preferences.rbtnPIOPlaylist.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Playlist based.
                ' Playlist mode edits the module's own PIOFunctionDevice arrays instead of the
                ' preset copy, with the same rules and the same 1-to-24 indexing.
                If PIOFunctionDevice1Line(line).Contains("Start/Stop Channel") Then
                    If PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        PIOFunctionDevice1Line(line) = "-"
                    Else
                        If CInt(PIOFunctionDevice1Line(line).Substring(PIOFunctionDevice1Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(PIOFunctionDevice1Line(line).Substring(PIOFunctionDevice1Line(line).Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                PIOFunctionDevice1Line(line) = "-"
                            Else
                                PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24   'Playlist based.
                ' Same rules as above, applied to the second device's playlist array.
                If PIOFunctionDevice2Line(line).Contains("Start/Stop Channel") Then
                    If PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        PIOFunctionDevice2Line(line) = "-"
                    Else
                        If CInt(PIOFunctionDevice2Line(line).Substring(PIOFunctionDevice2Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(PIOFunctionDevice2Line(line).Substring(PIOFunctionDevice2Line(line).Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                PIOFunctionDevice2Line(line) = "-"
                            Else
                                PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24   'Playlist based.
                ' Same rules again, applied to the third device's playlist array.
                If PIOFunctionDevice3Line(line).Contains("Start/Stop Channel") Then
                    If PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        PIOFunctionDevice3Line(line) = "-"
                    Else
                        If CInt(PIOFunctionDevice3Line(line).Substring(PIOFunctionDevice3Line(line).Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(PIOFunctionDevice3Line(line).Substring(PIOFunctionDevice3Line(line).Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                PIOFunctionDevice3Line(line) = "-"
                            Else
                                PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(newvalue)
                            End If
                        End If
                    End If
                End If
            Next
            ' Reapplies from the playlist arrays that were just edited, then refreshes the grid.
            If update Then
                SetPIOsFromPlaylistBuffer()
                SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf My.Forms.Preferences.rbtnPIOGlobal.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Global based.
                ' Each line is read from its own registry value, named PIOFunctionDevice1Line
                ' followed by the line number. A value that is missing reads as "-" because of the
                ' default argument, so the Contains test below skips it.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    If GPIORegistryEntry = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        ' In this mode, each change is written straight to that line's registry
                        ' value as the loop reaches it.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "-")
                    Else
                        ' This is the same two-character parse as in the buffer modes, applied to
                        ' the string read from the registry.
                        If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "-")
                            Else
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24  'Global based.
                ' The second device's values are read and rewritten one line at a time under the
                ' same key.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    If GPIORegistryEntry = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "-")
                    Else
                        If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "-")
                            Else
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                            End If
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24  'Global based.
                ' The third device's values follow the same read, compare and rewrite steps.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    If GPIORegistryEntry = "Start/Stop Channel " & CStr(startchannel - 1) Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "-")
                    Else
                        If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                            newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) - 1
                            If newvalue < 1 Then
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "-")
                            Else
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                            End If
                        End If
                    End If
                End If
            Next
            ' The registry values are already written by this point; update only controls whether
            ' they are reloaded and shown.
            If update Then
                ' Reloads the PIO settings from the registry values that were just rewritten.
                SetPIOsFromRegistry()
                SfPIOGrid_UpdateChannelGrid()
            End If
        End If
    End Sub

    'Move GPIO settings triggering a specific channel down for this channel
    Public Sub Move_GPIO_Channel_Functions_Down(ByVal startchannel As Short, ByVal update As Boolean)
        ' Entries at or above startchannel move to the next higher number, and entries below it
        ' keep their number. For example, with startchannel 3, "Start/Stop Channel 3" becomes 4
        ' and "Start/Stop Channel 2" stays as it is. "Start/Stop Channel 64" would become 65,
        ' which is past the 64-channel range, so it is cleared to "-". Unlike the other method,
        ' this one never clears an entry for naming one particular channel.
        Dim line As Short = 1
        Dim newvalue As Integer = 0
        ' The store is picked as in the method above: only the store whose radio button is checked
        ' is edited, and none if no button is checked.
        If My.Forms.Preferences.rbtnPIOPreset.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Preset based.
                ' Only "Start/Stop Channel" entries are parsed; "-" and other functions are left
                ' as they are.
                If Preset_TempBuffer.PIOFunctionDevice1Line(line).Contains("Start/Stop Channel") Then
                    ' The test includes startchannel itself, so the channel at the start position
                    ' moves up together with every higher one.
                    If CInt(Preset_TempBuffer.PIOFunctionDevice1Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice1Line(line).Length - 2, 2)) >= startchannel Then
                        ' Reads the same last two characters as before, so " 9" gives 9 and "63"
                        ' gives 63, and then adds one.
                        newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice1Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice1Line(line).Length - 2, 2)) + 1
                        ' 64 is the highest number written back. A shifted number above it is not
                        ' stored, and the line is cleared instead.
                        If newvalue > 64 Then
                            Preset_TempBuffer.PIOFunctionDevice1Line(line) = "-"
                        Else
                            Preset_TempBuffer.PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24
                ' Device 2 gets the same increment-and-cap rule.
                If Preset_TempBuffer.PIOFunctionDevice2Line(line).Contains("Start/Stop Channel") Then
                    If CInt(Preset_TempBuffer.PIOFunctionDevice2Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice2Line(line).Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice2Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice2Line(line).Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            Preset_TempBuffer.PIOFunctionDevice2Line(line) = "-"
                        Else
                            Preset_TempBuffer.PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24
                ' Device 3 gets the same increment-and-cap rule.
                If Preset_TempBuffer.PIOFunctionDevice3Line(line).Contains("Start/Stop Channel") Then
                    If CInt(Preset_TempBuffer.PIOFunctionDevice3Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice3Line(line).Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(Preset_TempBuffer.PIOFunctionDevice3Line(line).Substring(Preset_TempBuffer.PIOFunctionDevice3Line(line).Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            Preset_TempBuffer.PIOFunctionDevice3Line(line) = "-"
                        Else
                            Preset_TempBuffer.PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            ' With update set, the edited preset buffer is applied to the PIOs and then the grid
            ' is redrawn; otherwise the buffer is only changed in memory.
            If update Then
                SetPIOsFromPresetTempBuffer()
                SfPIOGrid_UpdateChannelGrid()
            End If
        ElseIf My.Forms.Preferences.rbtnPIOPlaylist.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Playlist based.
                ' Playlist mode shifts the module's own arrays by the same rule, clearing anything
                ' that would go past 64.
                If PIOFunctionDevice1Line(line).Contains("Start/Stop Channel") Then
                    If CInt(PIOFunctionDevice1Line(line).Substring(PIOFunctionDevice1Line(line).Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(PIOFunctionDevice1Line(line).Substring(PIOFunctionDevice1Line(line).Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            PIOFunctionDevice1Line(line) = "-"
                        Else
                            PIOFunctionDevice1Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24   'Playlist based.
                ' Same increment-and-cap rule for the second device's playlist array.
                If PIOFunctionDevice2Line(line).Contains("Start/Stop Channel") Then
                    If CInt(PIOFunctionDevice2Line(line).Substring(PIOFunctionDevice2Line(line).Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(PIOFunctionDevice2Line(line).Substring(PIOFunctionDevice2Line(line).Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            PIOFunctionDevice2Line(line) = "-"
                        Else
                            PIOFunctionDevice2Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24   'Playlist based.
                ' Same increment-and-cap rule for the third device's playlist array.
                If PIOFunctionDevice3Line(line).Contains("Start/Stop Channel") Then
                    If CInt(PIOFunctionDevice3Line(line).Substring(PIOFunctionDevice3Line(line).Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(PIOFunctionDevice3Line(line).Substring(PIOFunctionDevice3Line(line).Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            PIOFunctionDevice3Line(line) = "-"
                        Else
                            PIOFunctionDevice3Line(line) = "Start/Stop Channel " & CStr(newvalue)
                        End If
                    End If
                End If
            Next
            ' Reapplies from the playlist arrays that were just edited, then redraws the grid.
            If update Then
                SetPIOsFromPlaylistBuffer()
                SfPIOGrid_UpdateChannelGrid()
            End If
        ElseIf My.Forms.Preferences.rbtnPIOGlobal.Checked Then
            'Move the GPIO Device 1 functions.
            For line = 1 To 24   'Global based.
                ' A missing registry value reads as "-", so a line that was never set is skipped.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    ' The number comes from the last two characters of the registry string, as in
                    ' the buffer modes.
                    If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            ' The cleared value is written at once and replaces the stored channel
                            ' for this line.
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "-")
                        Else
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 2 functions.
            For line = 1 To 24   'Global based.
                ' The second device's values are shifted in place, one registry value per line.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "-")
                        Else
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                        End If
                    End If
                End If
            Next
            'Move the GPIO Device 3 functions.
            For line = 1 To 24   'Global based.
                ' The third device's values are shifted the same way.
                GPIORegistryEntry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "-")
                If GPIORegistryEntry.Contains("Start/Stop Channel") Then
                    If CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) >= startchannel Then
                        newvalue = CInt(GPIORegistryEntry.Substring(GPIORegistryEntry.Length - 2, 2)) + 1
                        If newvalue > 64 Then
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "-")
                        Else
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(line), "Start/Stop Channel " & CStr(newvalue))
                        End If
                    End If
                End If
            Next
            ' The registry already holds the new numbers; update only decides whether the PIOs are
            ' reloaded from them.
            If update Then
                SetPIOsFromRegistry()
                ' In every mode, the grid is redrawn after the PIOs are reloaded, so it shows the
                ' renumbered assignments.
                SfPIOGrid_UpdateChannelGrid()
            End If
        End If
    End Sub

End Module
