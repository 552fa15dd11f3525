' Turns mouse clicks on the channel grid into playback actions and per-channel settings, choosing
' the action by the clicked column's name. On mouse-down, every handled column first passes the
' grid's current row and column to ChannelGrid_ButtonsDown, then runs its transport action, cue
' handling or file preview for the channel. On mouse-up, Play gets its release call, Rewind and
' Forward stop spooling, and each checkbox column reads its new check state. That state goes to
' the local setter and, for most columns, to a matching T3_ setter, and is then copied across
' EditSelectionStart to EditSelectionEnd.
Partial Module Grid

    ''' <summary>
    ''' Column names starting with an underscore are the transport buttons. The plain names "Pause",
    ''' "Restart" and so on are the checkbox settings handled on mouse-up. Some button presses pair
    ''' with FunctionDispatcherMouseUp: Play with PlayButtonReleased, and Rewind and Forward with
    ''' SpoolStop.
    ''' </summary>
    Public Sub FunctionDispatcherMouseDown(ByVal channel As Int16, ByVal column_name As String, ByVal column_index As Integer)
        Select Case column_name
            Case "_Play"
                ' ButtonsDown gets ChannelGrid.Row and ChannelGrid.Col, the grid's current cell,
                ' rather than the channel argument.
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                PlayButtonPressed(channel)
            Case "_Pause"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                PauseSound_Chain(channel)
            Case "_Stop"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                StopButtonPressed(channel)
            Case "_Rewind"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                SpoolRewind(channel)
            Case "_Forward"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                SpoolForward(channel)
            Case "_Previous"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                JumpToPrevious_Chain(channel)
            Case "_Next"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                JumpToNext_Chain(channel)
            Case "Cue"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                ' The index is looked up by column name each time, so it follows the column
                ' wherever it currently sits.
                Dim col_index As Integer = ChannelGrid.Cols("Cue").Index

                ' The cell is read with channel as its row. Only the exact string "6" leads to a
                ' cue-in search, with False passed. Any other value, including an empty cell,
                ' resets the cue-in point.
                If CStr(ChannelGrid.Item(channel, col_index)) = "6" Then
                    ADJS_FindCueInPoint(channel, False)
                Else
                    ADJS_ResetCueInPoint(channel)
                End If
            ' The File column only gets the button-down call and no further action here.
            Case "File"
                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

            Case "Preview"

                ChannelGrid_ButtonsDown(ChannelGrid.Row, ChannelGrid.Col)

                ' A loaded-file entry of "-" skips the preview entirely.
                If Preset_TempBuffer.LoadedSoundFile(channel) <> "-" Then

                    ' The test is on channel 0, not the clicked channel. While channel 0 plays, a
                    ' Preview click stops any preview and closes the window instead of starting
                    ' one.
                    If ADJS_ChannelIsPlaying(0) = False Then

                        Audio.Preview_Play(Preset_TempBuffer.LoadedSoundFile(channel))

                        ' Any UILanguage value other than "english" gives the German title.
                        If UILanguage = "english" Then
                            PreviewControl.Text = "Preview Channel " & channel.ToString
                        Else
                            PreviewControl.Text = "Vorhören Kanal " & channel.ToString
                        End If

                        PreviewControl.Show()

                        ' The label shows the extracted file name from the same path that was
                        ' passed to Preview_Play.
                        PreviewControl.lblPreviewSoundname.Text = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)
                    Else
                        Audio.Preview_Stop()
                        PreviewControl.Close()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Here column_index is the clicked cell's column and is used to read the check state. The
    ''' state is read on release, after the click has changed it.
    ''' </summary>
    Public Sub FunctionDispatcherMouseUp(ByVal channel As Int16, ByVal column_name As String, ByVal column_index As Integer)

        Select Case column_name
            Case "_Play"
                PlayButtonReleased(channel)
            Case "_Rewind"
                ' Rewind and Forward both call the same parameterless SpoolStop, which ends
                ' spooling whichever channel was spooling.
                SpoolStop()
            Case "_Forward"
                SpoolStop()
            Case "Restart"
                ' Any state other than Checked, including unchecked or no checkbox, counts as
                ' False. The clicked channel is set first; CopySettingToRange then carries the
                ' setting across the edit selection range.
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetRestart(channel, True)
                    T3_Set_Restart(channel, True)
                Else
                    SetRestart(channel, False)
                    T3_Set_Restart(channel, False)
                End If
                CopySettingToRange("Restart", channel, EditSelectionStart, EditSelectionEnd)
            Case "Loop"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetLoop(channel, True)
                    T3_Set_Loop(channel, True)
                Else
                    SetLoop(channel, False)
                    T3_Set_Loop(channel, False)
                End If
                CopySettingToRange("Loop", channel, EditSelectionStart, EditSelectionEnd)
            Case "Pause"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetPause(channel, True)
                    T3_Set_Pause(channel, True)
                Else
                    SetPause(channel, False)
                    T3_Set_Pause(channel, False)
                End If
                CopySettingToRange("Pause", channel, EditSelectionStart, EditSelectionEnd)
            Case "Hold"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetHold(channel, True)
                    T3_Set_Hold(channel, True)
                Else
                    SetHold(channel, False)
                    T3_Set_Hold(channel, False)
                End If
                CopySettingToRange("Hold", channel, EditSelectionStart, EditSelectionEnd)
            Case "Jump"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetJump(channel, True)
                    T3_Set_Jump(channel, True)
                Else
                    SetJump(channel, False)
                    T3_Set_Jump(channel, False)
                End If
                CopySettingToRange("Jump", channel, EditSelectionStart, EditSelectionEnd)
            Case "Auto"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetAuto(channel, True)
                    ' The Auto column maps to T3_Set_Autostart; the other columns map to a T3_
                    ' setter of the same name.
                    T3_Set_Autostart(channel, True)
                Else
                    SetAuto(channel, False)
                    T3_Set_Autostart(channel, False)
                End If
                CopySettingToRange("Auto", channel, EditSelectionStart, EditSelectionEnd)
            Case "Fades"
                ' Fades updates only the local setter, with no T3_ call; Midi, MTC and GPIO below
                ' follow the same pattern.
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetFades(channel, True)
                Else
                    SetFades(channel, False)
                End If
                CopySettingToRange("Fades", channel, EditSelectionStart, EditSelectionEnd)
            Case "Range"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetRange(channel, True)
                    T3_Set_Range(channel, True)
                Else
                    SetRange(channel, False)
                    T3_Set_Range(channel, False)
                End If
                CopySettingToRange("Range", channel, EditSelectionStart, EditSelectionEnd)
            Case "Midi"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetMidi(channel, True)
                Else
                    SetMidi(channel, False)
                End If
                CopySettingToRange("Midi", channel, EditSelectionStart, EditSelectionEnd)
            Case "MTC"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetMTC(channel, True)
                Else
                    SetMTC(channel, False)
                End If
                CopySettingToRange("MTC", channel, EditSelectionStart, EditSelectionEnd)
            Case "GPIO"
                If ChannelGrid.GetCellCheck(channel, column_index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetGPIO(channel, True)
                Else
                    SetGPIO(channel, False)
                End If
                ' Column names not listed here, including the transport buttons without a release
                ' action, do nothing on mouse-up.
                CopySettingToRange("GPIO", channel, EditSelectionStart, EditSelectionEnd)
        End Select
    End Sub

End Module
