' Keeps the channel grid, the preset buffer Preset_TempBuffer and the Audio engine in step for
' channels 1 to 64. Settings are copied across channel ranges by reading the source channel's
' value from Preset_TempBuffer and pushing it to Audio, to the grid through the Set_ helpers, and
' for some settings to T3_Interface. Reset routines write default display values row by row, and
' the populate routines fill the Output column's drop-down from the active engine's device list.
' Any failure while filling that list falls back to ResetAudioDeviceUserConfiguration. With Option
' Strict off, calls such as TrimEnd("|") rely on implicit String-to-Char conversion.
Option Strict Off

Partial Module Grid

    '***************************************************************************************
    '* Copies the setting at the given parameter from a source channel to the given
    '* range of channels.
    '***************************************************************************************
    Public Sub CopySettingToRange(ByVal parameter As String, ByVal sourcechannel As Int16, ByVal startchannel As Int16, ByVal endchannel As Int16)

        ' When start and end are equal the whole copy is skipped, so a one-channel range changes
        ' nothing. A start above the end also copies nothing, because the For loop counts upward
        ' and runs zero times. If the source channel lies inside the range, its own value is
        ' written back to itself.
        If startchannel <> endchannel Then
            For loopchannel As Int16 = startchannel To endchannel
                ' The parameter must match one of these labels exactly, including case and spaces;
                ' any other text falls to Case Else and nothing is changed. Each case reads the
                ' value from the source channel's slot in Preset_TempBuffer. It applies that value
                ' to the engine first and to the grid cell second.
                Select Case parameter
                    Case "Restart"
                        ' Restart, Loop, Pause, Hold, Jump, Auto, Play Group and Stop Group are
                        ' the only settings that are also sent to T3_Interface. The other settings
                        ' update only Audio and the grid.
                        Audio.SetRestart(loopchannel, Preset_TempBuffer.Restart(sourcechannel))
                        Set_Restart(loopchannel, Preset_TempBuffer.Restart(sourcechannel))
                        T3_Interface.T3_Set_Restart(loopchannel, Preset_TempBuffer.Restart(sourcechannel))
                    Case "Loop"
                        Audio.SetLoop(loopchannel, Preset_TempBuffer.Looped(sourcechannel))
                        Set_Loop(loopchannel, Preset_TempBuffer.Looped(sourcechannel))
                        T3_Interface.T3_Set_Loop(loopchannel, Preset_TempBuffer.Looped(sourcechannel))
                    Case "Pause"
                        Audio.SetPause(loopchannel, Preset_TempBuffer.Pause(sourcechannel))
                        Set_Pause(loopchannel, Preset_TempBuffer.Pause(sourcechannel))
                        T3_Interface.T3_Set_Pause(loopchannel, Preset_TempBuffer.Pause(sourcechannel))
                    Case "Hold"
                        Audio.SetHold(loopchannel, Preset_TempBuffer.Hold(sourcechannel))
                        Set_Hold(loopchannel, Preset_TempBuffer.Hold(sourcechannel))
                        T3_Interface.T3_Set_Hold(loopchannel, Preset_TempBuffer.Hold(sourcechannel))
                    Case "Jump"
                        Audio.SetJump(loopchannel, Preset_TempBuffer.Jump(sourcechannel))
                        Set_Jump(loopchannel, Preset_TempBuffer.Jump(sourcechannel))
                        T3_Interface.T3_Set_Jump(loopchannel, Preset_TempBuffer.Jump(sourcechannel))
                    Case "Auto"
                        Audio.SetAuto(loopchannel, Preset_TempBuffer.Auto(sourcechannel))
                        Set_Auto(loopchannel, Preset_TempBuffer.Auto(sourcechannel))
                        T3_Interface.T3_Set_Autostart(loopchannel, Preset_TempBuffer.Auto(sourcechannel))
                    Case "Fades"
                        Audio.SetFades(loopchannel, Preset_TempBuffer.FadesEnabled(sourcechannel))
                        Set_Fades(loopchannel, Preset_TempBuffer.FadesEnabled(sourcechannel))
                    Case "Range"
                        Audio.SetRange(loopchannel, Preset_TempBuffer.RangeEnabled(sourcechannel))
                        Set_Range(loopchannel, Preset_TempBuffer.RangeEnabled(sourcechannel))
                    Case "Info"
                        ' Info never goes to Audio. The buffer slot itself is copied, so the
                        ' target channel keeps the text once the grid is refreshed from the
                        ' buffer.
                        Preset_TempBuffer.Info(loopchannel) = Preset_TempBuffer.Info(sourcechannel)
                        Set_Info(loopchannel, Preset_TempBuffer.Info(sourcechannel))
                    Case "Output"
                        ' The False argument is passed through to ChangeOutputDevice unchanged.
                        ' The grid then shows the same device string that was taken from the
                        ' source channel's buffer slot.
                        Audio.ChangeOutputDevice(loopchannel, Preset_TempBuffer.SoundDeviceName(sourcechannel), False)
                        Set_Output(loopchannel, Preset_TempBuffer.SoundDeviceName(sourcechannel))
                    Case "Surround"
                        ' Surround settings are copied only under the WDM or WASAPI engines, and
                        ' only to target channels whose device reports more than two speakers.
                        ' Under ASIO, or on a stereo device, the channel is left untouched. The
                        ' speaker configuration is set before the speaker value is applied, and
                        ' the sound is then reloaded so that playback continues with the new
                        ' routing.
                        If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                            If ADJS_Get_Surround_Speakers_Count(loopchannel) > 2 Then
                                ADJS_Set_Surround_Configuration(loopchannel)
                                Audio.SetSurroundSpeaker(loopchannel, Preset_TempBuffer.SurroundSpeaker(sourcechannel))
                                Set_SurroundSpeaker(loopchannel, Preset_TempBuffer.SurroundSpeaker(sourcechannel))
                                Audio.ReloadSoundAndContinuePlayback(loopchannel)
                            End If
                        End If
                    Case "Fade In"
                        Audio.SetFadeIn(loopchannel, Preset_TempBuffer.FadeIn(sourcechannel))
                        Set_FadeIn(loopchannel, Preset_TempBuffer.FadeIn(sourcechannel))
                    Case "Fade Out"
                        Audio.SetFadeOut(loopchannel, Preset_TempBuffer.FadeOut(sourcechannel))
                        Set_FadeOut(loopchannel, Preset_TempBuffer.FadeOut(sourcechannel))
                    Case "Fade In Curve"
                        Audio.SetFadeInCurve(loopchannel, Preset_TempBuffer.FadeInCurve(sourcechannel))
                        Set_FadeInCurve(loopchannel, Preset_TempBuffer.FadeInCurve(sourcechannel))
                    Case "Fade Out Curve"
                        Audio.SetFadeOutCurve(loopchannel, Preset_TempBuffer.FadeOutCurve(sourcechannel))
                        Set_FadeOutCurve(loopchannel, Preset_TempBuffer.FadeOutCurve(sourcechannel))
                    Case "Midi In"
                        Audio.SetMidiInNote(loopchannel, Preset_TempBuffer.MidiInNote(sourcechannel))
                        Set_MidiInNote(loopchannel, Preset_TempBuffer.MidiInNote(sourcechannel))
                    Case "Midi Out"
                        Audio.SetMidiOutNote(loopchannel, Preset_TempBuffer.MidiOutNote(sourcechannel))
                        Set_MidiOutNote(loopchannel, Preset_TempBuffer.MidiOutNote(sourcechannel))
                    Case "Midi In Channel"
                        Audio.SetMidiInChannel(loopchannel, Preset_TempBuffer.MidiInChannel(sourcechannel))
                        Set_MidiInChannel(loopchannel, Preset_TempBuffer.MidiInChannel(sourcechannel))
                    Case "Midi Out Channel"
                        Audio.SetMidiOutChannel(loopchannel, Preset_TempBuffer.MidiOutChannel(sourcechannel))
                        Set_MidiOutChannel(loopchannel, Preset_TempBuffer.MidiOutChannel(sourcechannel))
                    Case "Midi"
                        Audio.SetMidi(loopchannel, Preset_TempBuffer.MidiEnabled(sourcechannel))
                        Set_Midi(loopchannel, Preset_TempBuffer.MidiEnabled(sourcechannel))
                    Case "Play Group"
                        ' Play Group and Stop Group pass True as a third argument to Audio, unlike
                        ' the other setters.
                        Audio.SetPlayGroup(loopchannel, Preset_TempBuffer.PlayGroup(sourcechannel), True)
                        Set_PlayGroup(loopchannel, Preset_TempBuffer.PlayGroup(sourcechannel))
                        T3_Interface.T3_Set_PlayGroup(loopchannel, Preset_TempBuffer.PlayGroup(sourcechannel))
                    Case "Stop Group"
                        Audio.SetStopGroup(loopchannel, Preset_TempBuffer.StopGroup(sourcechannel), True)
                        Set_StopGroup(loopchannel, Preset_TempBuffer.StopGroup(sourcechannel))
                        T3_Interface.T3_Set_StopGroup(loopchannel, Preset_TempBuffer.StopGroup(sourcechannel))
                    Case "Volume"
                        Audio.SetVolume(loopchannel, Preset_TempBuffer.Volume(sourcechannel))
                        Set_Volume(loopchannel, Preset_TempBuffer.Volume(sourcechannel))
                    Case "Pan"
                        Audio.SetPan(loopchannel, Preset_TempBuffer.Pan(sourcechannel))
                        Set_Pan(loopchannel, Preset_TempBuffer.Pan(sourcechannel))
                    Case "Varispeed"
                        Audio.SetVarispeed(loopchannel, Preset_TempBuffer.Varispeed(sourcechannel))
                        Set_VariSpeed(loopchannel, Preset_TempBuffer.Varispeed(sourcechannel))
                    Case "MTC Start"
                        Audio.SetMTCStartTime(loopchannel, Preset_TempBuffer.MTCStartTime(sourcechannel))
                        Set_MTCStartTime(loopchannel, Preset_TempBuffer.MTCStartTime(sourcechannel))
                    Case "MTC Stop"
                        Audio.SetMTCStopTime(loopchannel, Preset_TempBuffer.MTCStopTime(sourcechannel))
                        Set_MTCStopTime(loopchannel, Preset_TempBuffer.MTCStopTime(sourcechannel))
                    Case "MTC"
                        Audio.SetMTC(loopchannel, Preset_TempBuffer.MTCEnabled(sourcechannel))
                        Set_MTC(loopchannel, Preset_TempBuffer.MTCEnabled(sourcechannel))
                    Case "GPIO"
                        Audio.SetGPIO(loopchannel, Preset_TempBuffer.GPIOEnabled(sourcechannel))
                        Set_GPIO(loopchannel, Preset_TempBuffer.GPIOEnabled(sourcechannel))
                    Case Else
                        'Do nothing
                End Select
            Next
        End If

    End Sub

    '***************************************************************************************
    '* Activates the button styles of the specified files and buttons on the channelgird
    '* and makes them look "pressed". Every button, accept "Check", "Log" and "Settings"
    '* looks this way.
    '***************************************************************************************
    Public Sub ChannelGrid_ButtonsDown(ByVal row As Integer, ByVal col As Integer)

        ' Only the column decides which style is used. The style is applied to the grid's current
        ' Row and Col rather than to the row and col arguments. Columns that match none of these
        ' cases keep their style.
        Select Case col
            Case ChannelGrid.Cols("_Play").Index, ChannelGrid.Cols("_Pause").Index, ChannelGrid.Cols("_Stop").Index, ChannelGrid.Cols("_Rewind").Index, ChannelGrid.Cols("_Forward").Index, ChannelGrid.Cols("_Previous").Index, ChannelGrid.Cols("_Next").Index, ChannelGrid.Cols("Cue").Index
                ' All eight transport and cue columns share one pressed style, while File and
                ' Preview each have their own.
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "ButtonDownStyle")

            Case ChannelGrid.Cols("File").Index
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "FileButtonDownStyle")

            Case ChannelGrid.Cols("Preview").Index
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "PreviewButtonDownStyle")

            Case Else
                'Do nothing
        End Select

    End Sub

    '***************************************************************************************
    '* Deactivates the button styles of the specified files and buttons on the channelgird
    '* and makes them look "released". Every button, accept "Check", "Log" and "Settings"
    '* looks this way.
    '***************************************************************************************
    Public Sub ChannelGrid_ButtonsUp(ByVal row As Integer, ByVal col As Integer)

        ' This mirrors ChannelGrid_ButtonsDown, column for column, so that each pressed style has
        ' a matching released style. As in that method, the grid's current cell is restyled.
        Select Case col
            Case ChannelGrid.Cols("_Play").Index, ChannelGrid.Cols("_Pause").Index, ChannelGrid.Cols("_Stop").Index, ChannelGrid.Cols("_Rewind").Index, ChannelGrid.Cols("_Forward").Index, ChannelGrid.Cols("_Previous").Index, ChannelGrid.Cols("_Next").Index, ChannelGrid.Cols("Cue").Index
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "ButtonUpStyle")

            Case ChannelGrid.Cols("File").Index
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "FileButtonUpStyle")

            Case ChannelGrid.Cols("Preview").Index
                ChannelGrid.SetCellStyle(ChannelGrid.Row, ChannelGrid.Col, "PreviewButtonUpStyle")

            Case Else
                'Do nothing
        End Select

    End Sub

    '***************************************************************************************
    '* Resets ChannelGrid
    '* INPUT:	 None
    '* OUTPUT: Fills ChannelGrid with preset data
    '***************************************************************************************
    Public Sub Reset_ChannelGrid()

        ' Channels are numbered from 1 to 64, and every reset or populate loop in this module uses
        ' that same range.
        For loopchannel As Int16 = 1 To 64
            Reset_SingleChannelGrid(loopchannel)
        Next loopchannel

    End Sub

    '***************************************************************************************
    '* Resets a single row in ChannelGrid
    '* INPUT:	channel
    '* OUTPUT: Fills row with preset data
    '***************************************************************************************
    Public Sub Reset_SingleChannelGrid(ByVal channel As Int16)

        ' These calls write display defaults only: empty text, zero times, 0 dB volume, centre pan
        ' and cleared switches. MIDI notes are set to 255 and MIDI channels to 1. No Audio setter
        ' is called here, so the engine's state for the channel is left unchanged.
        Set_Info(channel, "")
        Set_Soundname(channel, "")
        Set_Time(channel, "00:00:00")
        Set_Countdown(channel, "00:00:00")
        Set_Length(channel, "00:00:00")
        Set_Progressbar(channel, "0%")
        Set_Volume(channel, 0.0) 'In dB
        Set_Pan(channel, 0)
        Set_VariSpeed(channel, 0)
        Set_Restart(channel, False)
        Set_Loop(channel, False)
        Set_Pause(channel, False)
        Set_Hold(channel, False)
        Set_Jump(channel, False)
        Set_Auto(channel, False)
        Set_RangeStart(channel, "00:00:00")
        Set_RangeEnd(channel, "00:00:00")
        Set_Range(channel, False)
        Set_FadeIn(channel, "-")
        Set_FadeOut(channel, "-")
        Set_FadeInCurve(channel, "Linear")
        Set_FadeOutCurve(channel, "Linear")
        Set_CueIn(channel, 0) 'In ms
        Set_PlayGroup(channel, "-")
        Set_StopGroup(channel, "-")
        Set_MidiInNote(channel, 255)
        Set_MidiOutNote(channel, 255)
        Set_MidiInChannel(channel, 1)
        Set_MidiOutChannel(channel, 1)
        Set_GPIOIn(channel, "-")
        Set_GPIOOut(channel, "-")
        Set_SurroundSpeaker(channel, 0)

        ' Set defaut audio device
        If ADJS_AudioEngine = "ASIO" Then
            Preset_TempBuffer.SoundDeviceName(channel) = ZENNENO_SoundDeviceDisplayName(0)
        ElseIf ADJS_AudioEngine = "WDM" Then
            Preset_TempBuffer.SoundDeviceName(channel) = ROSWDM_SoundDeviceDisplayName(0)
        End If
        Set_Output(channel, Preset_TempBuffer.SoundDeviceName(channel))

    End Sub

    '***************************************************************************************
    '* Resets the levelbars on the ChannelGrid for the given channel.
    '* Proceeds even if the channel is being played.
    '***************************************************************************************
    Public Sub ResetLevelBars(ByVal channel As Int16)

        ' Channel 0 is ignored. The two VU arrays and the grid's Level cell are cleared together,
        ' so the next meter update starts from silence even while the channel is playing.
        If channel = 0 Then Exit Sub

        'Reset levelbars
        ADJS_VU_LeftChannel(channel) = 0
        ADJS_VU_RightChannel(channel) = 0
        ChannelGrid(channel, "Level") = 0

    End Sub

    '***************************************************************************************
    '* Resets the output levels, progress bars and time displays for a given channel
    '***************************************************************************************
    Public Sub ResetIndicators(ByVal channel As Int16)

        ' Unlike ResetLevelBars, this also rejects negative channels. It clears the meters,
        ' progress and time displays, then sets the channel's indicator to neutral.
        If channel <= 0 Then Exit Sub

        ResetLevelBars(channel)
        Set_Progressbar(channel, "0%")
        Set_Time(channel, "00:00:00")
        Set_Countdown(channel, "00:00:00")
        SetIndicatorNeutral(channel)

    End Sub

    '***************************************************************************************
    '* Populates ChannelGrid with ASIO channel pair (devices) names
    '***************************************************************************************
    Public Sub PopulateGridWithAsioChannelPairNames()

        ' The list is built as a pipe-separated string, which is the format the Output column's
        ' ComboList takes.
        Dim comboList As String = ""

        Try
            For loopchannelpair = 0 To ZENNENO_ChannelPairName.Count - 1
                ' Only pairs flagged as displayed are offered. For example, if pairs A, B and C
                ' have display states True, False and True, the loop builds "A|C|". TrimEnd then
                ' removes the final pipe to give "A|C". If no pair is displayed, the list is
                ' empty.
                If ZENNENO_SoundDeviceDisplayState(loopchannelpair) = True Then
                    comboList = comboList + ZENNENO_SoundDeviceDisplayName(loopchannelpair) + "|"
                End If
            Next
            ChannelGrid.Cols("Output").ComboList = comboList.TrimEnd("|")

            ' Every channel is reset to entry 0. The grid cell shows the display name, while the
            ' buffer stores the channel-pair name for the same index.
            For loopchannel As Int16 = 1 To 64
                ChannelGrid.Cols("Output")(loopchannel) = ZENNENO_SoundDeviceDisplayName(0)
                Preset_TempBuffer.SoundDeviceName(loopchannel) = ZENNENO_ChannelPairName(0)
            Next
        Catch
            'If something went wrong revert to default audio configuration
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub

    '***************************************************************************************
    '* Populates ChannelGrid with WDM channel names
    '***************************************************************************************
    Public Sub PopulateGridWithWDMChannelNames()

        Dim comboList As String = ""

        Try
            ' Rows are read from 1 upward. Column 0 holds the check state, column 2 holds the name
            ' that is offered and shown, and column 1 holds the value stored in the buffer.
            For devicerow = 1 To Preferences.OutputDeviceNamesGrid.Rows.Count - 1
                If Preferences.OutputDeviceNamesGrid.GetCellCheck(devicerow, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then comboList = comboList + Preferences.OutputDeviceNamesGrid.Item(devicerow, 2).ToString + "|"
            Next
            ChannelGrid.Cols("Output").ComboList = comboList.TrimEnd("|")
            For loopchannel As Int16 = 1 To 64
                ' Row 1 of the preferences grid is the default for every channel, whether or not
                ' it is checked. If that grid has no row 1, Item throws and the Catch resets the
                ' audio configuration.
                ChannelGrid.Cols("Output")(loopchannel) = Preferences.OutputDeviceNamesGrid.Item(1, 2).ToString      ' Default to first wave device name
                Preset_TempBuffer.SoundDeviceName(loopchannel) = Preferences.OutputDeviceNamesGrid.Item(1, 1).ToString ' Default to first wave device GUID
            Next
        Catch
            'If something went wrong revert to default audio configuration
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub

    '***************************************************************************************
    '* Populates ChannelGrid with WASAPI channel names
    '***************************************************************************************
    Public Sub PopulateGridWithWASAPIChannelNames()

        Dim comboList As String = ""

        Try
            ' Rows are read from 0 upward, using the same column layout as the WDM routine: check
            ' in column 0, name in column 2 and stored value in column 1.
            For devicerow = 0 To Preferences.OutputDeviceNamesGrid.Rows.Count - 1
                If Preferences.OutputDeviceNamesGrid.GetCellCheck(devicerow, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then comboList = comboList + Preferences.OutputDeviceNamesGrid.Item(devicerow, 2).ToString + "|"
            Next
            ChannelGrid.Cols("Output").ComboList = comboList.TrimEnd("|")
            For loopchannel As Int16 = 1 To 64
                ' As in the WDM routine, row 1 supplies the default name and stored value for all
                ' 64 channels, and a missing row falls through to the Catch.
                ChannelGrid.Cols("Output")(loopchannel) = Preferences.OutputDeviceNamesGrid.Item(1, 2).ToString      ' Default to first wave device name
                Preset_TempBuffer.SoundDeviceName(loopchannel) = Preferences.OutputDeviceNamesGrid.Item(1, 1).ToString ' Default to first wave device GUID
            Next
        Catch
            'If something went wrong revert to default audio configuration
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub

    ''' <summary>
    ''' Grows the grid by 4 units per call while row 1 is under 300. Row 1's height is the
    ''' reference, so starting from 296 a single step reaches 300 and further calls do nothing.
    ''' </summary>
    Public Sub Increase_GridHeight()

        If ChannelGrid.Rows(1).Height < 300 Then Set_GridHeight(ChannelGrid.Rows(1).Height + 4)

    End Sub

    ''' <summary>
    ''' Shrinks the grid by 4 units per call while row 1 is at least 24. A height of 24 therefore
    ''' steps down to 20, which is the smallest height this method reaches from a multiple of four.
    ''' </summary>
    Public Sub Decrease_GridHeight()

        If ChannelGrid.Rows(1).Height >= 24 Then Set_GridHeight(ChannelGrid.Rows(1).Height - 4)

    End Sub

End Module
