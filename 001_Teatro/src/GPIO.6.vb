' Copies, pastes, swaps and clears the "Start/Stop Channel N" assignments of 24 GPIO lines on each
' of three devices. Each routine works on whichever store the Preferences radio buttons select:
' the preset temp buffer, the playlist line arrays, or the GPIO registry key under
' HKEY_CURRENT_USER. Copy fills the module's copy buffers, and Paste later reads them, so a copy
' must come before a paste. The edit routines can then reapply the edited store and refresh the
' channel grid. If no radio button is checked, no store is touched.
Partial Module GPIO

    ''' <summary>
    ''' Snapshots all three devices' lines from the selected store into the copy buffers. It copies
    ''' every line, not just the ones that name this channel, so Paste can decide later which lines
    ''' matter.
    ''' </summary>
    Public Sub Copy_GPIO_Channel_Functions(ByVal channel As Short)

        ' Recorded even when no radio button is checked, in which case the buffers keep their
        ' previous contents.
        GPIOChannelInCopyBuffer = channel

        ' Lines are indexed 1 to 24, so element 0 of each array is never read or written here.
        For i As Short = 1 To 24

            ' The buffers hold whatever the selected store had when the copy ran. A later paste
            ' reads them even if the selection has changed since.
            If Preferences.rbtnPIOPreset.Checked Then
                GPIOFunctionCopyBufferDevice1(i) = Preset_TempBuffer.PIOFunctionDevice1Line(i)
                GPIOFunctionCopyBufferDevice2(i) = Preset_TempBuffer.PIOFunctionDevice2Line(i)
                GPIOFunctionCopyBufferDevice3(i) = Preset_TempBuffer.PIOFunctionDevice3Line(i)

            ElseIf Preferences.rbtnPIOPlaylist.Checked Then
                GPIOFunctionCopyBufferDevice1(i) = PIOFunctionDevice1Line(i)
                GPIOFunctionCopyBufferDevice2(i) = PIOFunctionDevice2Line(i)
                GPIOFunctionCopyBufferDevice3(i) = PIOFunctionDevice3Line(i)

            ElseIf Preferences.rbtnPIOGlobal.Checked Then
                ' GetValue returns the "-" default only when the value name is missing. If the
                ' whole key is missing it returns Nothing, and that is what lands in the buffer.
                GPIOFunctionCopyBufferDevice1(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "-")
                GPIOFunctionCopyBufferDevice2(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "-")
                GPIOFunctionCopyBufferDevice3(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "-")

            End If

        Next

    End Sub

    Public Sub Paste_GPIO_Channel_Functions(ByVal sourcechannel As Short, ByVal targetchannel As Short, ByVal update As Boolean)

        Dim i As Short = 1

        ' The three branches differ only in where they write and in which Set routine reapplies
        ' the result.
        If Preferences.rbtnPIOPreset.Checked Then

            For i = 1 To 24
                ' The match is on the buffered snapshot, not the store's current value, so edits
                ' made to the store after the copy do not affect which lines are chosen.
                If GPIOFunctionCopyBufferDevice1(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
                If GPIOFunctionCopyBufferDevice2(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
                If GPIOFunctionCopyBufferDevice3(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
            Next

            ' When update is False, only the data changes and the caller must reapply and redraw.
            ' This lets several edits be batched before a single refresh.
            If update Then
                Call SetPIOsFromPresetTempBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOPlaylist.Checked Then

            For i = 1 To 24
                If GPIOFunctionCopyBufferDevice1(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
                If GPIOFunctionCopyBufferDevice2(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
                If GPIOFunctionCopyBufferDevice3(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(targetchannel)
                End If
            Next

            If update Then
                Call SetPIOsFromPlaylistBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOGlobal.Checked Then

            ' In this branch each match is written straight to the registry, one SetValue per
            ' changed line.
            For i = 1 To 24
                If GPIOFunctionCopyBufferDevice1(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "Start/Stop Channel " & CStr(targetchannel))
                End If
                If GPIOFunctionCopyBufferDevice2(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "Start/Stop Channel " & CStr(targetchannel))
                End If
                If GPIOFunctionCopyBufferDevice3(i) = "Start/Stop Channel " & CStr(sourcechannel) Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "Start/Stop Channel " & CStr(targetchannel))
                End If
            Next

            If update Then
                Call SetPIOsFromRegistry()
                Call SfPIOGrid_UpdateChannelGrid()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Exchanges the assignments of two channels on every line of all three devices in the selected
    ''' store, using "SSC1"/"SSC2" as placeholders. For example, with channel1=2 and channel2=5, a
    ''' line holding "Start/Stop Channel 2" becomes "SSC1" and then "Start/Stop Channel 5". A line
    ''' holding "Start/Stop Channel 5" becomes "SSC2", skips the SSC1 test and becomes "Start/Stop
    ''' Channel 2". Swapping a channel with itself leaves lines unchanged.
    ''' </summary>
    Public Sub Swap_GPIO_Channel_Functions(ByVal channel1 As Short, ByVal channel2 As Short, ByVal update As Boolean)

        ' Only the Global branch uses this; the Reset routine spells the same path out inline.
        Dim regsection = "HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO"
        Dim i As Short

        If Preferences.rbtnPIOPreset.Checked Then

            For i = 1 To 24
                ' The order of the four tests matters. Each one sees the result of the one before,
                ' so the first two mark lines, the next two resolve the marks, and a line that was
                ' just changed to channel2 cannot be switched back in the same pass.
                If Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel1) Then Preset_TempBuffer.PIOFunctionDevice1Line(i) = "SSC1"
                If Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel2) Then Preset_TempBuffer.PIOFunctionDevice1Line(i) = "SSC2"
                ' Any line that already holds the literal text "SSC1" or "SSC2" before the swap is
                ' also rewritten by these two tests.
                If Preset_TempBuffer.PIOFunctionDevice1Line(i) = "SSC1" Then Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel2)
                If Preset_TempBuffer.PIOFunctionDevice1Line(i) = "SSC2" Then Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel1)

                If Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel1) Then Preset_TempBuffer.PIOFunctionDevice2Line(i) = "SSC1"
                If Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel2) Then Preset_TempBuffer.PIOFunctionDevice2Line(i) = "SSC2"
                If Preset_TempBuffer.PIOFunctionDevice2Line(i) = "SSC1" Then Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel2)
                If Preset_TempBuffer.PIOFunctionDevice2Line(i) = "SSC2" Then Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel1)

                If Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel1) Then Preset_TempBuffer.PIOFunctionDevice3Line(i) = "SSC1"
                If Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel2) Then Preset_TempBuffer.PIOFunctionDevice3Line(i) = "SSC2"
                If Preset_TempBuffer.PIOFunctionDevice3Line(i) = "SSC1" Then Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel2)
                If Preset_TempBuffer.PIOFunctionDevice3Line(i) = "SSC2" Then Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel1)

            Next
            If update Then
                Call SetPIOsFromPresetTempBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOPlaylist.Checked Then

            For i = 1 To 24
                If PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel1) Then PIOFunctionDevice1Line(i) = "SSC1"
                If PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel2) Then PIOFunctionDevice1Line(i) = "SSC2"
                If PIOFunctionDevice1Line(i) = "SSC1" Then PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel2)
                If PIOFunctionDevice1Line(i) = "SSC2" Then PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel1)

                If PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel1) Then PIOFunctionDevice2Line(i) = "SSC1"
                If PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel2) Then PIOFunctionDevice2Line(i) = "SSC2"
                If PIOFunctionDevice2Line(i) = "SSC1" Then PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel2)
                If PIOFunctionDevice2Line(i) = "SSC2" Then PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel1)

                If PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel1) Then PIOFunctionDevice3Line(i) = "SSC1"
                If PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel2) Then PIOFunctionDevice3Line(i) = "SSC2"
                If PIOFunctionDevice3Line(i) = "SSC1" Then PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel2)
                If PIOFunctionDevice3Line(i) = "SSC2" Then PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel1)
            Next
            If update Then
                Call SetPIOsFromPlaylistBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOGlobal.Checked Then

            For i = 1 To 24
                ' Each test reads the registry value again because the previous test may have just
                ' rewritten it. While the loop runs, the placeholder text is what the registry
                ' holds for that line.
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel1) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "SSC1")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel2) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "SSC2")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "-")) = "SSC1" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "Start/Stop Channel " & CStr(channel2))
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "-")) = "SSC2" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice1Line" & CStr(i), "Start/Stop Channel " & CStr(channel1))

                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel1) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "SSC1")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel2) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "SSC2")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "-")) = "SSC1" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "Start/Stop Channel " & CStr(channel2))
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "-")) = "SSC2" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice2Line" & CStr(i), "Start/Stop Channel " & CStr(channel1))

                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel1) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "SSC1")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel2) Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "SSC2")
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "-")) = "SSC1" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "Start/Stop Channel " & CStr(channel2))
                If CStr(My.Computer.Registry.GetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "-")) = "SSC2" Then My.Computer.Registry.SetValue(regsection, "PIOFunctionDevice3Line" & CStr(i), "Start/Stop Channel " & CStr(channel1))

            Next
            If update Then
                Call SetPIOsFromRegistry()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Clears every line bound to the given channel on all three devices by setting it to "-". That
    ''' is the same default the registry reads use for an unset line, so a cleared line reads like
    ''' one that was never assigned. Lines bound to other channels are left alone.
    ''' </summary>
    Public Sub Reset_GPIO_Channel_Functions(ByVal channel As Short, ByVal update As Boolean)

        Dim i As Short = 1

        If Preferences.rbtnPIOPreset.Checked Then

            For i = 1 To 24
                If Preset_TempBuffer.PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel) Then
                    Preset_TempBuffer.PIOFunctionDevice1Line(i) = "-"
                End If
                If Preset_TempBuffer.PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel) Then
                    Preset_TempBuffer.PIOFunctionDevice2Line(i) = "-"
                End If
                If Preset_TempBuffer.PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel) Then
                    Preset_TempBuffer.PIOFunctionDevice3Line(i) = "-"
                End If
            Next
            If update Then
                Call SetPIOsFromPresetTempBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOPlaylist.Checked Then

            For i = 1 To 24
                If PIOFunctionDevice1Line(i) = "Start/Stop Channel " & CStr(channel) Then PIOFunctionDevice1Line(i) = "-"
                If PIOFunctionDevice2Line(i) = "Start/Stop Channel " & CStr(channel) Then PIOFunctionDevice2Line(i) = "-"
                If PIOFunctionDevice3Line(i) = "Start/Stop Channel " & CStr(channel) Then PIOFunctionDevice3Line(i) = "-"
            Next
            If update Then
                Call SetPIOsFromPlaylistBuffer()
                Call SfPIOGrid_UpdateChannelGrid()
            End If

        ElseIf Preferences.rbtnPIOGlobal.Checked Then

            ' Each registry value is read once and is written only if it matches, so unrelated
            ' lines are never rewritten.
            For i = 1 To 24
                If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CStr(i), "-")
                If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CStr(i), "-")
                If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "-")) = "Start/Stop Channel " & CStr(channel) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CStr(i), "-")
            Next
            ' As in Paste and Swap, the hardware state is reapplied from the store before the grid
            ' is redrawn.
            If update Then
                Call SetPIOsFromRegistry()
                Call SfPIOGrid_UpdateChannelGrid()
            End If
        End If
    End Sub

End Module
