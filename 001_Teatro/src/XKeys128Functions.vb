''' <summary>
''' Maps each XKeys_128 button handler to an action on the sound channels, presets, playlists and
''' preview player, and drives the DM500 display when Preferences.chkDM500Enabled is checked. Most
''' handlers branch first on that checkbox, and several also branch on Shift_Key_Pressed and on
''' DM500ActiveScreen, a screen number shared with the DM500 draw routines. Shift_Key_Pressed
''' redirects preview keys to the selected channel. Module-level state such as SelectedChannel,
''' SelectedPreset and Preset_TempBuffer is read and written here, and navigation keys keep
''' SelectedChannel within 1 to 32. Handlers with On Error GoTo ErrorHandler end silently on any
''' runtime error, because the label sits directly before End Sub.
''' </summary>
Module XKeys128Functions

#Region "XKEYS 128 MODE - BUTTON FUNCTIONS"

    Public Sub XKeys_128_Add_Preset()

        On Error GoTo ErrorHandler

        ' Without the DM500 display enabled this button does nothing. Keep_Preset runs before
        ' Add_Preset, so the current preset is stored before a new one is added.
        If Preferences.chkDM500Enabled.Checked = True Then
            Keep_Preset(SelectedPreset, True)
            Add_Preset()
            ' Only with size option 3 does the handler switch to screen 1 and redraw both the 8B
            ' sound list and the preset list.
            If Preferences.optDM500Size_3.Checked Then
                DM500ActiveScreen = 1
                DM500_Draw_Soundlist_8B()
                DM500_Draw_PresetList()
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Arrow_Down()

        On Error GoTo ErrorHandler

        ' With the DM500 display enabled, the key goes to its up/down dispatcher instead of moving
        ' the channel selection.
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Dispatch_UpDownKeys(False)
        Else
            ' Steps down through channels 1 to 32 and wraps 32 back to 1. A SelectedChannel above
            ' 32 matches neither branch and is left unchanged.
            If SelectedChannel < 32 Then
                SelectChannel(SelectedChannel + 1)
            ElseIf SelectedChannel = 32 Then
                SelectChannel(1)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Arrow_Left()

        On Error GoTo ErrorHandler

        ' Used only when the DM500 display is off.
        Dim newSelectedChannel As Integer
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Dispatch_LeftRightKeys(False)
        Else
            newSelectedChannel = SelectedChannel
            ' Moves one column of 8 to the left with wrap-around over 32 channels. For example, 9
            ' gives 1, and 3 gives -5, which then becomes 27.
            If newSelectedChannel >= 1 Then newSelectedChannel -= 8
            If newSelectedChannel < 1 Then newSelectedChannel += 32
            SelectChannel(newSelectedChannel)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Arrow_Right()

        On Error GoTo ErrorHandler

        Dim newSelectedChannel As Integer
        ' With the DM500 display enabled, the key goes to its left/right dispatcher.
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Dispatch_LeftRightKeys(True)
        Else
            newSelectedChannel = SelectedChannel
            ' Mirror of the left key. For example, 30 gives 38, which wraps to 6, and 32 gives 40,
            ' which becomes 8.
            If newSelectedChannel <= 32 Then newSelectedChannel += 8
            If newSelectedChannel > 32 Then newSelectedChannel -= 32
            SelectChannel(newSelectedChannel)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Arrow_Up()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Dispatch_UpDownKeys(True)
        Else
            ' Steps up and wraps 1 to 32. A SelectedChannel of 0 or less matches neither branch
            ' and nothing changes.
            If SelectedChannel > 1 Then
                SelectChannel(SelectedChannel - 1)
            ElseIf SelectedChannel = 1 Then
                SelectChannel(32)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Channel_Setup()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            ' Screen 21 gets the second options view. Every other screen, including 22, gets the
            ' first view for the selected channel.
            If DM500ActiveScreen = 22 Then
                DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
            ElseIf DM500ActiveScreen = 21 Then
                DM500_Draw_ChannelOptionsAll2(SelectedChannel, True)
            Else
                DM500_Draw_ChannelOptionsAll(SelectedChannel, True)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Display_Countdown()

        ' Toggles the countdown preference only, and works whether or not the DM500 display is
        ' enabled.
        If Preferences.chkDM500Countdown.Checked = True Then
            Preferences.chkDM500Countdown.Checked = False
        Else
            Preferences.chkDM500Countdown.Checked = True
        End If

    End Sub


    Public Sub XKeys_128_Display_Page_Minus()

        On Error GoTo ErrorHandler

        ' True moves the DM500 page forward and False moves it back.
        If Preferences.chkDM500Enabled.Checked = True Then DM500_Draw_Pages(False)

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Display_Page_Plus()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then DM500_Draw_Pages(True)

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Key_Minus()

        On Error GoTo ErrorHandler

        ' A shifted key on screen 1 moves the selected channel's chain to the previous entry and
        ' refreshes the visible entry. This path does not check whether the DM500 display is
        ' enabled, and on any other screen a shifted press does nothing.
        If Shift_Key_Pressed = True Then
            If DM500ActiveScreen = 1 Then
                JumpToPrevious_Chain(SelectedChannel)
                SetVisibleEntry()
            End If
        Else
            If Preferences.chkDM500Enabled.Checked = True Then DM500_Dispatch_PlusMinusKeys(False)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Key_Plus()

        On Error GoTo ErrorHandler

        ' Same split as the minus key, with the chain moving to the next entry instead.
        If Shift_Key_Pressed = True Then
            If DM500ActiveScreen = 1 Then
                JumpToNext_Chain(SelectedChannel)
                SetVisibleEntry()
            End If
        Else
            If Preferences.chkDM500Enabled.Checked = True Then DM500_Dispatch_PlusMinusKeys(True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Load_Playlist()

        If Preferences.chkDM500Enabled.Checked = True Then
            ' The directory view is not redrawn when screen 5 is already active.
            If DM500ActiveScreen <> 5 Then DM500_Draw_PlaylistDirectory(True)
        End If

    End Sub

    Public Sub XKeys_128_Load_Sound()

        If Preferences.chkDM500Enabled.Checked = True Then
            ' The sound directory view is not redrawn when screen 4 is already active.
            If DM500ActiveScreen <> 4 Then DM500_Draw_SoundDirectory(True)
        End If

    End Sub

    Public Sub XKeys_128_Log_Off()

        ' Logging is turned off in every case. The display shows a message first, then goes back
        ' to the screen stored in DM500PreviousScreen.
        LoggingOff()
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Draw_Message_LoggingOff()
            DM500_Draw_PreviousScreen(DM500PreviousScreen)
        End If

    End Sub

    Public Sub XKeys_128_Log_On()

        ' Same order as log off: logging starts, the message is shown, and the previous screen is
        ' redrawn.
        LoggingOn()
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Draw_Message_LoggingOn()
            DM500_Draw_PreviousScreen(DM500PreviousScreen)
        End If

    End Sub

    Public Sub XKeys_128_Option_Autostart()

        On Error GoTo ErrorHandler

        ' Reads the current flag from Preset_TempBuffer and writes the inverse through all three
        ' setters, so that the three setters receive the same value.
        If Preset_TempBuffer.Auto(SelectedChannel) = True Then
            SetAuto(SelectedChannel, False)
            Set_Auto(SelectedChannel, False)
            T3_Set_Autostart(SelectedChannel, False)
        Else
            SetAuto(SelectedChannel, True)
            Set_Auto(SelectedChannel, True)
            T3_Set_Autostart(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_JumpToNext()

        On Error GoTo ErrorHandler

        ' Toggle that follows the autostart pattern, applied to the jump flag of the selected
        ' channel.
        If Preset_TempBuffer.Jump(SelectedChannel) = True Then
            SetJump(SelectedChannel, False)
            Set_Jump(SelectedChannel, False)
            T3_Set_Jump(SelectedChannel, False)
        Else
            SetJump(SelectedChannel, True)
            Set_Jump(SelectedChannel, True)
            T3_Set_Jump(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_Loop()

        On Error GoTo ErrorHandler

        ' Toggle that follows the autostart pattern, applied to the loop flag.
        If Preset_TempBuffer.Looped(SelectedChannel) = True Then
            SetLoop(SelectedChannel, False)
            Set_Loop(SelectedChannel, False)
            T3_Set_Loop(SelectedChannel, False)
        Else
            SetLoop(SelectedChannel, True)
            Set_Loop(SelectedChannel, True)
            T3_Set_Loop(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_Pause()

        On Error GoTo ErrorHandler

        ' Toggle that follows the autostart pattern, applied to the pause flag.
        If Preset_TempBuffer.Pause(SelectedChannel) = True Then
            SetPause(SelectedChannel, False)
            Set_Pause(SelectedChannel, False)
            T3_Set_Pause(SelectedChannel, False)
        Else
            SetPause(SelectedChannel, True)
            Set_Pause(SelectedChannel, True)
            T3_Set_Pause(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_PlayWhileHold()

        On Error GoTo ErrorHandler

        ' Toggle that follows the autostart pattern, applied to the hold flag.
        If Preset_TempBuffer.Hold(SelectedChannel) = True Then
            SetHold(SelectedChannel, False)
            Set_Hold(SelectedChannel, False)
            T3_Set_Hold(SelectedChannel, False)
        Else
            SetHold(SelectedChannel, True)
            Set_Hold(SelectedChannel, True)
            T3_Set_Hold(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_Restart()

        On Error GoTo ErrorHandler

        ' Toggle that follows the autostart pattern, applied to the restart flag.
        If Preset_TempBuffer.Restart(SelectedChannel) = True Then
            SetRestart(SelectedChannel, False)
            Set_Restart(SelectedChannel, False)
            T3_Set_Restart(SelectedChannel, False)
        Else
            SetRestart(SelectedChannel, True)
            Set_Restart(SelectedChannel, True)
            T3_Set_Restart(SelectedChannel, True)
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_PlayGroup()

        On Error GoTo ErrorHandler

        ' Cycles the play group through "-", "1" ... "32" and back to "-". A non-numeric value
        ' other than "-" makes CInt raise an error, which ends the handler silently. A value above
        ' 32 matches neither inner branch, so nothing changes.
        Select Case Preset_TempBuffer.PlayGroup(SelectedChannel)
            Case "-"
                SetPlayGroup(SelectedChannel, "1", True)
                Set_PlayGroup(SelectedChannel, "1")
                T3_Set_PlayGroup(SelectedChannel, "1")
            Case Else
                If CInt(Preset_TempBuffer.PlayGroup(SelectedChannel)) < 32 Then
                    ' Set_PlayGroup and T3_Set_PlayGroup receive the value read from the buffer
                    ' after SetPlayGroup has run, so they get whatever SetPlayGroup left there.
                    SetPlayGroup(SelectedChannel, CStr(CInt(Preset_TempBuffer.PlayGroup(SelectedChannel)) + 1), True)
                    Set_PlayGroup(SelectedChannel, Preset_TempBuffer.PlayGroup(SelectedChannel))
                    T3_Set_PlayGroup(SelectedChannel, Preset_TempBuffer.PlayGroup(SelectedChannel))
                ElseIf Preset_TempBuffer.PlayGroup(SelectedChannel) = "32" Then
                    SetPlayGroup(SelectedChannel, "-", True)
                    Set_PlayGroup(SelectedChannel, "-")
                    T3_Set_PlayGroup(SelectedChannel, "-")
                End If
        End Select

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_StopGroup()

        On Error GoTo ErrorHandler

        ' Same cycle as the play group, applied to the stop group.
        Select Case Preset_TempBuffer.StopGroup(SelectedChannel)
            Case "-"
                SetStopGroup(SelectedChannel, "1", True)
                Set_StopGroup(SelectedChannel, "1")
                T3_Set_StopGroup(SelectedChannel, "1")
            Case Else
                If CInt(Preset_TempBuffer.StopGroup(SelectedChannel)) < 32 Then
                    ' As with the play group, the second and third setters read the buffer again
                    ' after SetStopGroup has run.
                    SetStopGroup(SelectedChannel, CStr(CInt(Preset_TempBuffer.StopGroup(SelectedChannel)) + 1), True)
                    Set_StopGroup(SelectedChannel, Preset_TempBuffer.StopGroup(SelectedChannel))
                    T3_Set_StopGroup(SelectedChannel, Preset_TempBuffer.StopGroup(SelectedChannel))
                ElseIf Preset_TempBuffer.StopGroup(SelectedChannel) = "32" Then
                    SetStopGroup(SelectedChannel, "-", True)
                    Set_StopGroup(SelectedChannel, "-")
                    T3_Set_StopGroup(SelectedChannel, "-")
                End If
        End Select

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Option_RLBF()

    End Sub

    Public Sub XKeys_128_Preview_Pause()

        On Error GoTo ErrorHandler

        ' A shifted key pauses the selected channel's chain. Unshifted, it pauses the preview when
        ' the DM500 display is enabled, and otherwise acts as function key 13.
        If Shift_Key_Pressed = True Then
            PauseSound_Chain(SelectedChannel)
        Else
            If Preferences.chkDM500Enabled.Checked = True Then
                Preview_Pause()
            Else
                XKeys_Pro_FunctionKeysPressed(13)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Preview_Play()

        On Error GoTo ErrorHandler

        Dim currentPreview As String = ""
        ' A shifted key sends play to the selected channel instead of the preview.
        If Shift_Key_Pressed = True Then
            PlayButtonPressed(SelectedChannel)
        Else
            If Preferences.chkDM500Enabled.Checked = True Then
                ' ADJS channel 0 carries the preview. If it is paused, it resumes. If it is
                ' playing, it restarts from position 0. Otherwise a new preview starts.
                If ADJS_ChannelIsPaused(0) = True Then
                    Preview_Resume()
                Else
                    If ADJS_ChannelIsPlaying(0) = True Then
                        ADJS_SetPlaybackPosition(0, 0, 0)
                    Else
                        If ADJS_ChannelIsPlaying(0) = False Then
                            ' Chooses the sound to preview by the active screen. Screen 4 builds a
                            ' path from SoundDirectory and the highlighted DM500FileList entry.
                            ' Screens 1 and 3 use the selected channel's loaded file. Any other
                            ' screen exits without playing.
                            Select Case DM500ActiveScreen
                                Case 4
                                    DM500PreviewFromDisk = True
                                    currentPreview = ReturnProperPath(SoundDirectory) & DM500FileList(DM500FileListIndex)
                                Case 1, 3
                                    DM500PreviewFromDisk = False
                                    currentPreview = Preset_TempBuffer.LoadedSoundFile(SelectedChannel)
                                Case Else
                                    Exit Sub
                            End Select
                            Preview_Play(currentPreview)
                            ' The return screen and sound are stored only when the preview screen
                            ' is not already shown. This keeps DM500PreviewReturnScreen from being
                            ' overwritten with 10 itself. Preview_Stop relies on that value to go
                            ' back.
                            If DM500ActiveScreen <> 10 Then
                                DM500PreviewReturnScreen = DM500ActiveScreen
                                DM500PreviewSound = currentPreview
                                DM500_Draw_PreviewScreen()
                            End If
                        End If
                    End If
                End If
            Else
                ' Without the DM500 display, the key acts as function key 12.
                XKeys_Pro_FunctionKeysPressed(12)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Preview_Stop()

        On Error GoTo ErrorHandler

        ' A shifted key stops the selected channel's chain, passing ClickFix.
        If Shift_Key_Pressed = True Then
            StopSound_Chain(SelectedChannel, ClickFix)
        Else
            If Preferences.chkDM500Enabled.Checked = True Then
                Preview_Stop()
                If Preferences.chkDM500Enabled.Checked = True Then
                    ' When leaving the preview screen, the handler goes back to the screen that
                    ' Preview_Play stored in DM500PreviewReturnScreen.
                    If DM500ActiveScreen = 10 Then DM500_Draw_PreviousScreen(DM500PreviewReturnScreen)
                End If
            Else
                XKeys_Pro_FunctionKeysPressed(14)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Remove_All()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            ' In safety mode, the handler only draws the InitAll message, and skips that when
            ' screen 7 is already active. Without safety mode, it removes everything at once.
            If Preferences.chkDM500SafetyMode.Checked = True Then
                If DM500ActiveScreen <> 7 Then DM500_Draw_Message_InitAll()
            Else
                ' After the clear, Add_Preset runs, so at least one preset exists. The playlist
                ' path is emptied, and the display returns to screen 1 with the display size
                ' reapplied.
                RemovePresetsAndSounds()
                Add_Preset()
                LoadedPlaylistPath = ""
                DM500ActiveScreen = 1
                DM500_Set_Display_Size()
                DM500_Draw_Soundlist()
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Remove_Preset()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500SafetyMode.Checked = True Then
                ' In safety mode, the RemovePreset message is drawn unless screen 8 is already
                ' active.
                If DM500ActiveScreen <> 8 Then DM500_Draw_Message_RemovePreset()
            Else
                ' The last remaining preset is never removed.
                If MainForm.lstPresets.Items.Count = 1 Then Exit Sub
                Remove_Preset(MainForm.lstPresets.SelectedIndex)
                ' ListBox.SelectedIndex is zero-based, so adding 1 gives the number used to pick
                ' from Preset. The preset is then recalled with 1 and 64, the same pair PanicStop
                ' receives in XKeys_128_Stop_All.
                SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
                Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
                SelectChannel(1)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Remove_Sound()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500SafetyMode.Checked = True Then
                ' In safety mode, the RemoveSound message is drawn unless screen 9 is already
                ' active. Otherwise, the selected channel's sound is cut straight away.
                If DM500ActiveScreen <> 9 Then DM500_Draw_Message_RemoveSound()
            Else
                Cut_Sound(SelectedChannel)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Save_Playlist()

        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Draw_SavePlaylist()
        Else
            ' Without the DM500 display, the playlist is saved only when a file is already loaded.
            ' An empty LoadedPlaylistFile means nothing is saved.
            If LoadedPlaylistFile <> "" Then
                SavePlaylist(LoadedPlaylistFile)
            Else
                'DoNothing
            End If
        End If
    End Sub

    Public Sub XKeys_128_Select_Preset()

        If Preferences.chkDM500Enabled.Checked = True Then
            ' The preset selector is not redrawn when screen 6 is already active.
            If DM500ActiveScreen <> 6 Then DM500_Draw_PresetListSelector(True)
        End If

    End Sub

    Public Sub XKeys_128_Select_Sound()

        If Preferences.chkDM500Enabled.Checked = True Then
            ' The sound selector opens for the selected channel, but not when screen 3 is already
            ' active.
            If DM500ActiveScreen <> 3 Then DM500_Draw_SoundSelector(SelectedChannel, True)
        End If

    End Sub

    Public Sub XKeys_128_Set_DM500_Display_Style(index As Integer)

        If Preferences.chkDM500Enabled.Checked = True Then
            ' Indexes 0 to 5 check the matching size option. Any other index leaves the current
            ' option unchanged, but the display style is still reapplied.
            Select Case index
                Case 0
                    Preferences.optDM500Size_0.Checked = True
                Case 1
                    Preferences.optDM500Size_1.Checked = True
                Case 2
                    Preferences.optDM500Size_2.Checked = True
                Case 3
                    Preferences.optDM500Size_3.Checked = True
                Case 4
                    Preferences.optDM500Size_4.Checked = True
                Case 5
                    Preferences.optDM500Size_5.Checked = True
            End Select
            DM500_Set_Display_Style()
        End If

    End Sub

    Public Sub XKeys_128_Show_Progressbar()

        On Error GoTo ErrorHandler

        ' Turning the bar off also clears all 32 segments. Turning it on only sets the preference.
        If Preferences.chkDM500Progressbar.Checked = True Then
            Preferences.chkDM500Progressbar.Checked = False
            For currentSegment As Short = 1 To 32
                DM500_Clear_ProgressBar(currentSegment)
            Next
        Else
            Preferences.chkDM500Progressbar.Checked = True
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Spool_Forward(spoolstep As Long)

        On Error GoTo ErrorHandler

        ' A shifted key spools the selected channel. Unshifted, it spools preview channel 0 when
        ' the DM500 display is enabled, and otherwise acts as function key 16.
        If Shift_Key_Pressed = True Then
            ' The jump happens only when it stays inside the sound. For example, at 58000 ms with
            ' a 5000 ms step and a 60000 ms length, 63000 is not below 60000, so the position
            ' stays put.
            If ADJS_GetPlaybackPositionMSec(SelectedChannel) + spoolstep < ADJS_GetSoundLengthMSec(SelectedChannel) Then ADJS_SetPlaybackPosition(SelectedChannel, ADJS_GetPlaybackPositionMSec(SelectedChannel) + spoolstep, 0)
            If Preferences.chkDM500Enabled.Checked = True Then DM500_Draw_Spool_Time(SelectedChannel)
        Else
            If Preferences.chkDM500Enabled.Checked = True Then
                If ADJS_GetPlaybackPositionMSec(0) + spoolstep < ADJS_GetSoundLengthMSec(0) Then ADJS_SetPlaybackPosition(0, ADJS_GetPlaybackPositionMSec(0) + spoolstep, 0)
                If Preferences.chkDM500Enabled.Checked = True Then
                    ' The new position is written only while the preview screen (10) is shown. The
                    ' second argument to DM500_Send_Text is 30 or 31 in English and 29 or 30
                    ' otherwise. The higher value is used when DM500PreviewFromChannel is 10 or
                    ' more.
                    If DM500ActiveScreen = 10 Then
                        If UILanguage = "english" Then
                            If DM500PreviewFromChannel < 10 Then
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 30, 1, False, False)
                            Else
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 31, 1, False, False)
                            End If
                        Else
                            If DM500PreviewFromChannel < 10 Then
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 29, 1, False, False)
                            Else
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 30, 1, False, False)
                            End If
                        End If
                    End If
                End If
            Else
                XKeys_Pro_FunctionKeysPressed(16)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Spool_Backward(spoolstep As Long)

        On Error GoTo ErrorHandler

        ' A shifted key spools the selected channel back. Unshifted, it spools preview channel 0
        ' when the DM500 display is enabled, and otherwise acts as function key 15.
        If Shift_Key_Pressed = True Then
            ' Going back clamps at zero. At 3000 ms with a 5000 ms step, the position becomes 0. A
            ' position exactly equal to the step also ends at 0.
            If ADJS_GetPlaybackPositionMSec(SelectedChannel) > spoolstep Then
                ADJS_SetPlaybackPosition(SelectedChannel, ADJS_GetPlaybackPositionMSec(SelectedChannel) - spoolstep, 0)
            Else
                ADJS_SetPlaybackPosition(SelectedChannel, 0, 0)
            End If
            If Preferences.chkDM500Enabled.Checked = True Then DM500_Draw_Spool_Time(SelectedChannel)
        Else
            If Preferences.chkDM500Enabled.Checked = True Then
                If ADJS_GetPlaybackPositionMSec(0) > spoolstep Then
                    ADJS_SetPlaybackPosition(0, ADJS_GetPlaybackPositionMSec(0) - spoolstep, 0)
                Else
                    ADJS_SetPlaybackPosition(0, 0, 0)
                End If
                If Preferences.chkDM500Enabled.Checked = True Then
                    ' Same position text placement as in XKeys_128_Spool_Forward, chosen by UI
                    ' language and DM500PreviewFromChannel.
                    If DM500ActiveScreen = 10 Then
                        If UILanguage = "english" Then
                            If DM500PreviewFromChannel < 10 Then
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 30, 1, False, False)
                            Else
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 31, 1, False, False)
                            End If
                        Else
                            If DM500PreviewFromChannel < 10 Then
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 29, 1, False, False)
                            Else
                                DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 30, 1, False, False)
                            End If
                        End If
                    End If
                End If
            Else
                XKeys_Pro_FunctionKeysPressed(15)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Spool_Stop()

        ' Spool stop only acts when the DM500 display is disabled. It also removes focus from the
        ' preview control.
        If Preferences.chkDM500Enabled.Checked = False Then
            SpoolStop()
            PreviewControl.PreviewControlRemoveFocus()
        End If

    End Sub

    Public Sub XKeys_128_Stop_All()

        ' Stops with the range 1 to 64, regardless of display state.
        PanicStop(1, 64)

    End Sub

    Public Sub XKeys_128_Volume_Minus()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            ' On the preview screen, the key changes the preview volume and writes the label text,
            ' padded with five spaces, to the display. On other screens, it changes the selected
            ' channel's volume by a step of 1.
            If DM500ActiveScreen = 10 Then
                Inc_Dec_PreviewVolume(False)
                DM500_Send_Text(Preferences.lblPreviewVolume.Text & "     ", 14, 8, False, False)
            Else
                Inc_Dec_Volume(SelectedChannel, False, 1)
            End If
        Else
            ' Without the DM500 display, a playing preview channel 0 takes the volume change.
            ' Otherwise the selected channel does.
            If ADJS_ChannelIsPlaying(0) = True Then
                Inc_Dec_PreviewVolume(False)
            Else
                Inc_Dec_Volume(SelectedChannel, False, 1)
            End If
        End If

ErrorHandler:

    End Sub

    Public Sub XKeys_128_Volume_Plus()

        On Error GoTo ErrorHandler

        If Preferences.chkDM500Enabled.Checked = True Then
            ' Mirror of XKeys_128_Volume_Minus, raising the volume instead.
            If DM500ActiveScreen = 10 Then
                Inc_Dec_PreviewVolume(True)
                DM500_Send_Text(Preferences.lblPreviewVolume.Text & "     ", 14, 8, False, False)
            Else
                Inc_Dec_Volume(SelectedChannel, True, 1)
            End If
        Else
            ' Same preview-first rule as XKeys_128_Volume_Minus when the DM500 display is off.
            If ADJS_ChannelIsPlaying(0) = True Then
                Inc_Dec_PreviewVolume(True)
            Else
                Inc_Dec_Volume(SelectedChannel, True, 1)
            End If
        End If

ErrorHandler:

    End Sub

#End Region

End Module
