Imports AudioDjStudio
Imports Teatro

''' <summary>Channel playback: F-keys, grid buttons, groups, locate, settings, cue list and cue-in.</summary>
Public Class AudioJobsTests

    ''' <summary>
    ''' Player status as reported by Form.ADJS. Every playing, paused and stopped assertion in this
    ''' class goes through it, and Stopped polls it.
    ''' </summary>
    Private Shared Function Status(channel As Short) As enumPlayerStatus
        Return Form.ADJS.GetPlayerStatus(channel)
    End Function

    ''' <summary>
    ''' Playback position in milliseconds from FENNEVIA. The restart, locate, spool, progress-click
    ''' and cue-in checks compare it against ranges because playback keeps moving between calls.
    ''' </summary>
    Private Shared Function Position(channel As Short) As Integer
        Return FENNEVIA.ADJS_GetPlaybackPositionMSec(channel)
    End Function

    ''' <summary>Runs the test on the program thread, then stops and empties the channels it used and selects channel 1 again.</summary>
    Private Shared Sub OnChannels(test As Action, ParamArray channels As Short())
        ' Start comes before Run in every test, so both the test body and its Finally cleanup
        ' execute on the program thread that works with Form and the channels.
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Try
                                  test()
                              Finally
                                  ' Cleanup sits in Finally, so a failed assertion still leaves
                                  ' each listed channel stopped, unloaded and reset. Later tests
                                  ' reuse channel numbers such as 3, 11, 12, 13 and 15 and would
                                  ' otherwise find a sound left behind.
                                  For Each c In channels
                                      ' In a single-line If, every statement after Then depends on
                                      ' the condition, so StopSound and CloseSound both run only
                                      ' for a loaded channel.
                                      If FENNEVIA.ADJS_SoundIsLoaded(c) Then Form.ADJS.StopSound(c) : FENNEVIA.ADJS_CloseSound(c)
                                      ' Cleared whether or not a sound was loaded, so the flag
                                      ' agrees with the closed channel.
                                      FENNEVIA.ADJS_SoundIsLoaded(c) = False
                                      Buffer.Reset_SingleChannel(c, c)
                                      ' A stop mark left by a test that ended early would
                                      ' otherwise still be set for the next test using the
                                      ' channel.
                                      FENNEVIA.ADJS_ChannelMarkedForStop(c) = False
                                  Next
                                  ' Key state is cleared so a test that failed between KeyDown and
                                  ' KeyUp does not leave a key counted as pressed.
                                  Main.KeyPressed = False
                                  ' Tests that select channels 11 or 13 leave them selected.
                                  ' Reselecting channel 1 gives the next test the same starting
                                  ' selection, and the check skips the call when channel 1 is
                                  ' already selected.
                                  If Main.SelectedChannel <> 1 Then Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Sends KeyDown and then KeyUp straight to the form's handlers, a full press and release. A
    ''' test that needs a held key or a modifier calls the handlers itself instead.
    ''' </summary>
    Private Shared Sub Key(code As Keys)
        Form.MainForm_KeyDown(Form, New KeyEventArgs(code))
        Form.MainForm_KeyUp(Form, New KeyEventArgs(code))
    End Sub

    ''' <summary>
    ''' Waits through PumpUntil until all given channels report stopped and returns its result, so
    ''' stops that complete after a fade or a deferred step are still seen. Callers wrap it in
    ''' Assert.True.
    ''' </summary>
    Private Shared Function Stopped(ParamArray channels As Short()) As Boolean
        Return PumpUntil(Function() channels.All(Function(c) Status(c) = enumPlayerStatus.playerstatusStopped))
    End Function

    <Fact>
    Public Sub F1PlaysChannelOneAndLogsThePlayAndASecondPressStopsIt()
        OnChannels(Sub()
                       ' The logging menu state is saved and restored in Finally, so turning
                       ' logging on here does not change later tests.
                       Dim wasLogging = Form.mnuEnableLogging.Checked
                       Form.mnuEnableLogging.Checked = True
                       Try
                           Audio.LoadSound(1, Wav("Artist - Song", 3000))
                           Key(Keys.F1)
                           Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(1))
                           Assert.True(FENNEVIA.ADJS_ChannelIsPlaying(1))
                           Dim row = Logging.Log_Slot(1)
                           ' The sound name "Artist - Song" is expected to be split into the title
                           ' in column 2 and the artist in column 1 of the logging row used for
                           ' channel 1.
                           Assert.Equal("Song", Form.SfGridLogging(row, 2).Text)
                           Assert.Equal("Artist", Form.SfGridLogging(row, 1).Text)
                           ' A second F1 on a playing channel stops it, and Stopped waits for the
                           ' status to change.
                           Key(Keys.F1)
                           Assert.True(Stopped(1))
                       Finally
                           Form.mnuEnableLogging.Checked = wasLogging
                       End Try
                   End Sub, 1)
    End Sub

    <Fact>
    Public Sub PlayButtonFollowsThePauseRestartAndHoldOptions()
        OnChannels(Sub()
                       Audio.LoadSound(2, Wav("options", 5000))
                       ' With Pause on, the first press plays, the second pauses and the third
                       ' resumes, as the two assertions below check.
                       Audio.SetPause(2, True)
                       Audio.PlayButtonPressed(2)
                       Audio.PlayButtonPressed(2)
                       Assert.Equal(enumPlayerStatus.playerstatusPaused, Status(2))
                       Audio.PlayButtonPressed(2)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(2))

                       ' Turning Restart on is expected to turn Pause off, which the next
                       ' assertion checks.
                       Audio.SetRestart(2, True)
                       Assert.False(Buffer.Pause(2))
                       ' After 400 ms of playback the position is at least 300 ms. A press with
                       ' Restart on must then bring it back under 200 ms while the channel keeps
                       ' playing.
                       ProgramThread.Pump(400)
                       Assert.True(Position(2) >= 300)
                       Audio.PlayButtonPressed(2)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(2))
                       Assert.True(Position(2) < 200)

                       ' Turning Hold on clears Restart, and with Hold set, releasing the play
                       ' button stops the channel.
                       Audio.SetHold(2, True)
                       Assert.False(Buffer.Restart(2))
                       Audio.PlayButtonReleased(2)
                       Assert.True(Stopped(2))
                       ' With Pause set again, a press followed by a release leaves the channel
                       ' paused rather than stopped.
                       Audio.SetPause(2, True)
                       Audio.PlayButtonPressed(2)
                       Audio.PlayButtonReleased(2)
                       Assert.Equal(enumPlayerStatus.playerstatusPaused, Status(2))
                   End Sub, 2)
    End Sub

    <Fact>
    Public Sub ShiftFKeyLetGoAfterShiftStopsTheHeldChannelItStarted()
        OnChannels(Sub()
                       ' Shift+F1 is expected to start channel 13, which has Hold set.
                       Audio.LoadSound(13, Wav("held", 10000))
                       Audio.SetHold(13, True)
                       Form.MainForm_KeyDown(Form, New KeyEventArgs(Keys.F1 Or Keys.Shift))
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(13))
                       ' The key-up event carries F1 without Shift, as when Shift is let go first.
                       ' The held channel that Shift+F1 started must still stop.
                       Form.MainForm_KeyUp(Form, New KeyEventArgs(Keys.F1))
                       Assert.True(Stopped(13))
                   End Sub, 13)
    End Sub

    <Fact>
    Public Sub SoundDoneAtTheEndOfAShortSoundLoadsAndStartsTheNextEntryWithJumpAndAutoAndSetsItsAutoCues()
        OnChannels(Sub()
                       ' The first sound lasts only 200 ms, so its end and the step that follows
                       ' come within the PumpUntil wait.
                       Dim first = Wav("short", 200), second = Wav("next", 3000)
                       Buffer.ChannelFileList_FilePath(3, 0) = first
                       Buffer.ChannelFileList_FilePath(3, 1) = second
                       Audio.LoadSound(3, first)
                       Audio.SetJump(3, True)
                       Audio.SetAuto(3, True)
                       ' Cue 1 of channel 3 is marked "End of Sound". After the 3000 ms second
                       ' sound loads, its cue time is expected at 2900, that is 3000 minus 100.
                       Buffer.ChannelCueList_AutoCue(3, 1) = "End of Sound"
                       Audio.PlayButtonPressed(3)
                       ' With Jump and Auto both on, the end of the first sound is expected to
                       ' load the entry at index 1 and start it playing.
                       Assert.True(PumpUntil(Function() Buffer.LoadedSoundFile(3) = second))
                       Assert.Equal(1, Buffer.PathlistIndex(3))
                       Assert.Equal(2900, Buffer.ChannelCueList_Time(3, 1))
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(3))
                   End Sub, 3)
    End Sub

    <Fact>
    Public Sub ManualStopJumpsOnUnlessJumpOnSoundEndOnlyAndJumpSkipsCaptionsAndWraps()
        OnChannels(Sub()
                       Dim a = Wav("a", 3000), b = Wav("b", 3000)
                       Buffer.ChannelFileList_FilePath(3, 0) = a
                       Buffer.ChannelFileList_FilePath(3, 1) = b
                       ' An entry starting with ">" is a caption, not a sound. Jumping on from
                       ' index 1 has to skip it and wrap to index 0.
                       Buffer.ChannelFileList_FilePath(3, 2) = ">Act 2"
                       Audio.LoadSound(3, a)
                       Audio.SetJump(3, True)
                       ' The preference is saved and restored in Finally because both of its
                       ' states are exercised here.
                       Dim endOnly = Prefs.chkJumpOnSoundEndOnly.Checked
                       Try
                           ' With jump on sound end only, a manual stop keeps the same sound
                           ' loaded.
                           Prefs.chkJumpOnSoundEndOnly.Checked = True
                           Audio.PlayButtonPressed(3)
                           Audio.StopButtonPressed(3)
                           Assert.True(Stopped(3))
                           Assert.Equal(a, Buffer.LoadedSoundFile(3))
                           ' With the option off, a manual stop jumps on: first from a to b, then
                           ' past the caption at index 2 and back to a.
                           Prefs.chkJumpOnSoundEndOnly.Checked = False
                           Audio.PlayButtonPressed(3)
                           Audio.StopButtonPressed(3)
                           Assert.Equal(b, Buffer.LoadedSoundFile(3))
                           Audio.PlayButtonPressed(3)
                           Audio.StopButtonPressed(3)
                           Assert.Equal(a, Buffer.LoadedSoundFile(3))
                           Assert.Equal(0, Buffer.PathlistIndex(3))
                       Finally
                           Prefs.chkJumpOnSoundEndOnly.Checked = endOnly
                       End Try
                   End Sub, 3)
    End Sub

    <Fact>
    Public Sub DigitKeyTogglesItsPlayGroupAndEscapeStopsEverything()
        OnChannels(Sub()
                       Audio.LoadSound(4, Wav("group a", 3000))
                       Audio.LoadSound(5, Wav("group b", 3000))
                       ' Both channels join play group 3, which the 3 digit key toggles.
                       Audio.SetPlayGroup(4, "3", False)
                       Audio.SetPlayGroup(5, "3", False)
                       Key(Keys.D3)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(4))
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(5))
                       ' A second press of the same digit stops the group it started.
                       Key(Keys.D3)
                       Assert.True(Stopped(4, 5))
                       Key(Keys.D3)
                       ' Escape stops the group that the third press started again. The statuses
                       ' are checked at once without waiting, so this stop is expected to be
                       ' immediate.
                       Key(Keys.Escape)
                       Assert.Equal(enumPlayerStatus.playerstatusStopped, Status(4))
                       Assert.Equal(enumPlayerStatus.playerstatusStopped, Status(5))
                   End Sub, 4, 5)
    End Sub

    <Fact>
    Public Sub PanicStopsPausedChannelsTooAndDoesNotJumpOn()
        OnChannels(Sub()
                       Dim a = Wav("panic a", 3000)
                       Buffer.ChannelFileList_FilePath(6, 0) = a
                       Buffer.ChannelFileList_FilePath(6, 1) = Wav("panic b", 3000)
                       Audio.LoadSound(6, a)
                       ' Channel 6 has Jump on and a next entry, so a normal stop would load panic
                       ' b. Panic stop must leave panic a loaded.
                       Audio.SetJump(6, True)
                       Audio.LoadSound(7, Wav("paused", 3000))
                       Audio.PlayButtonPressed(6)
                       Audio.PlayButtonPressed(7)
                       ' Channel 7 is paused before the panic, to show that paused channels are
                       ' stopped as well.
                       Audio.PauseSound_Chain(7)
                       ' The range 1 to 64 covers both channels, and both statuses are checked
                       ' right after the call without waiting.
                       Audio.PanicStop(1, 64)
                       Assert.Equal(enumPlayerStatus.playerstatusStopped, Status(6))
                       Assert.Equal(enumPlayerStatus.playerstatusStopped, Status(7))
                       Assert.Equal(a, Buffer.LoadedSoundFile(6))
                   End Sub, 6, 7)
    End Sub

    <Fact>
    Public Sub PlayingAGroupMemberStartsItsPlayGroupStopsItsStopGroupAndStopStopsTheGroup()
        OnChannels(Sub()
                       For c As Short = 8 To 10
                           Audio.LoadSound(c, Wav("member " & c, 3000))
                       Next
                       ' Play group 4 holds channels 8 and 9, and stop group 2 holds channels 8
                       ' and 10.
                       Audio.SetPlayGroup(8, "4", False)
                       Audio.SetPlayGroup(9, "4", False)
                       Audio.SetStopGroup(8, "2", False)
                       Audio.SetStopGroup(10, "2", False)
                       ' Channel 10 is started first so that playing 8 can be seen stopping it
                       ' through the shared stop group, while also starting 9 through the play
                       ' group.
                       Audio.PlayButtonPressed(10)
                       Audio.PlayButtonPressed(8)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(8))
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(9))
                       Assert.True(Stopped(10))
                       Dim individual = Prefs.chkIndividualStopForPlayGroups.Checked
                       Try
                           ' With individual stop on, stopping 8 leaves its group partner 9
                           ' playing.
                           Prefs.chkIndividualStopForPlayGroups.Checked = True
                           Audio.StopButtonPressed(8)
                           Assert.True(Stopped(8))
                           Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(9))
                           ' With individual stop off, stopping 8 after replaying it stops the
                           ' whole play group, 8 and 9.
                           Prefs.chkIndividualStopForPlayGroups.Checked = False
                           Audio.PlayButtonPressed(8)
                           Audio.StopButtonPressed(8)
                           Assert.True(Stopped(8, 9))
                       Finally
                           Prefs.chkIndividualStopForPlayGroups.Checked = individual
                       End Try
                   End Sub, 8, 9, 10)
    End Sub

    <Fact>
    Public Sub IndividualStopStartsAPlayGroupAbove16()
        OnChannels(Sub()
                       Audio.LoadSound(16, Wav("group 20 a", 3000))
                       Audio.LoadSound(17, Wav("group 20 b", 3000))
                       ' Group "20" checks a group number above 16. With individual stop on,
                       ' pressing 16 must still start 17.
                       Audio.SetPlayGroup(16, "20", False)
                       Audio.SetPlayGroup(17, "20", False)
                       Dim individual = Prefs.chkIndividualStopForPlayGroups.Checked
                       Try
                           Prefs.chkIndividualStopForPlayGroups.Checked = True
                           Audio.PlayButtonPressed(16)
                           Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(16))
                           Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(17))
                       Finally
                           Prefs.chkIndividualStopForPlayGroups.Checked = individual
                       End Try
                   End Sub, 16, 17)
    End Sub

    <Fact>
    Public Sub LocateTimePausesAStoppedChannelAtTheTimeAndSpoolAndProgressClickMovePlayback()
        OnChannels(Sub()
                       Dim locate = Forms.LocateTime
                       Audio.LoadSound(11, Wav("locate", 6000))
                       ' The locate form works on the selected channel, so channel 11 is selected
                       ' first.
                       Main.SelectChannel(11)
                       locate.mtbTimeInput.Text = "00:00:03"
                       ' A valid time on a stopped channel is expected to pause it at that time,
                       ' so "00:00:03" gives 3000 ms.
                       locate.TimeValidation()
                       Assert.Equal(enumPlayerStatus.playerstatusPaused, Status(11))
                       Assert.Equal(3000, Position(11))
                       ' "00:00:09" lies past the end of the 6000 ms sound, and the empty text
                       ' holds no time. Neither may move the position from 3000.
                       For Each ignored In {"00:00:09", ""}
                           locate.mtbTimeInput.Text = ignored
                           locate.TimeValidation()
                           Assert.Equal(3000, Position(11))
                       Next

                       ' Spooling forward from about 3000 ms is expected to end between 4000 and
                       ' 4500 ms once SpoolStop is called.
                       Audio.PlayButtonPressed(11)
                       Audio.SpoolForward(11)
                       Audio.SpoolStop()
                       Assert.InRange(Position(11), 4000, 4500)
                       ' A click a quarter of the progress column's width into the bar maps to a
                       ' quarter of the 6000 ms sound, which is 1500 ms, so the expected range is
                       ' 1500 to 2000.
                       SfGridRead.SfGrid_Set_Mouse_Position_Playback(11, Form.SfGrid.Cols.Size(SfGridWrite.SfG_Progress) \ 4)
                       Assert.InRange(Position(11), 1500, 2000)
                       ' Rewinding and then stopping moves back from that point into the 500 to
                       ' 1000 ms range.
                       Audio.SpoolRewind(11)
                       Audio.SpoolStop()
                       Assert.InRange(Position(11), 500, 1000)
                       ' A second rewind without SpoolStop is expected to bring the position to
                       ' the start, within 100 ms.
                       Audio.SpoolRewind(11)
                       Assert.InRange(Position(11), 0, 100)
                   End Sub, 11)
    End Sub

    <Fact>
    Public Sub NextAndPreviousLoadTheNeighbouringSoundListEntries()
        OnChannels(Sub()
                       Dim a = Wav("list a", 1000), b = Wav("list b", 1000)
                       Buffer.ChannelFileList_FilePath(11, 0) = a
                       Buffer.ChannelFileList_FilePath(11, 1) = b
                       ' Both entries are marked online so that next and previous treat them as
                       ' loadable.
                       Buffer.ChannelFileList_FileIsOnline(11, 0) = True
                       Buffer.ChannelFileList_FileIsOnline(11, 1) = True
                       Audio.LoadSound(11, a)
                       Main.SelectChannel(11)
                       ' The list selection is set to the loaded entry at index 0 before the push
                       ' buttons are used.
                       Form.lstSounds.SelectedIndex = 0
                       SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Nextbutton, True)
                       Assert.True(PumpUntil(Function() Buffer.LoadedSoundFile(11) = b))
                       SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previousbutton, True)
                       Assert.True(PumpUntil(Function() Buffer.LoadedSoundFile(11) = a))
                       ' Previous at index 0 has no earlier entry. After 300 ms channel 11 still
                       ' holds a, so unlike Jump this does not wrap.
                       SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previousbutton, True)
                       ProgramThread.Pump(300)
                       Assert.Equal(a, Buffer.LoadedSoundFile(11))
                   End Sub, 11)
    End Sub

    <Fact>
    Public Sub GridWheelSetsTheVolumeAndGridLoopCheckboxKeepsAShortSoundPlaying()
        OnChannels(Sub()
                       Audio.LoadSound(12, Wav("loop", 200))
                       ' A wheel delta of -120, one notch down, is expected to lower the volume
                       ' from 0 to -1.0.
                       SfGridRead.SfGrid_Mouse_Wheel_Evaluate(12, SfGridWrite.SfG_Volume, New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
                       Assert.Equal(-1.0F, Buffer.Volume(12))
                       SfGridRead.SfGrid_Checkboxes_Evaluate(12, SfGridWrite.SfG_Loop)
                       Assert.True(Buffer.Looped(12))
                       ' The player must receive the buffered -1.0 volume when playback starts.
                       Audio.PlayButtonPressed(12)
                       Assert.Equal(-1.0F, FENNEVIA.ADJS_Get_Volume(12))
                       ' After 600 ms the 200 ms sound is still playing only because Loop is on.
                       ProgramThread.Pump(600)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(12))
                       ' Unticking Loop lets the sound reach its end and stop.
                       SfGridRead.SfGrid_Checkboxes_Evaluate(12, SfGridWrite.SfG_Loop)
                       Assert.False(Buffer.Looped(12))
                       Assert.True(Stopped(12))
                   End Sub, 12)
    End Sub

    <Fact>
    Public Sub RestartCheckboxClearsHoldPauseAndJumpAndEachOfThemClearsRestart()
        OnChannels(Sub()
                       ' The four checkboxes are clicked in this order so that Restart comes last.
                       ' It must clear the other three, which then show "o" in their grid cells.
                       For Each col In {SfGridWrite.SfG_Hold, SfGridWrite.SfG_Pause, SfGridWrite.SfG_Jump, SfGridWrite.SfG_Restart}
                           SfGridRead.SfGrid_Checkboxes_Evaluate(12, col)
                       Next
                       Assert.True(Buffer.Restart(12))
                       Assert.False(Buffer.Hold(12) Or Buffer.Pause(12) Or Buffer.Jump(12))
                       Assert.Equal("o", Form.SfGrid(12, SfGridWrite.SfG_Hold).Text)
                       Assert.Equal("o", Form.SfGrid(12, SfGridWrite.SfG_Pause).Text)
                       Assert.Equal("o", Form.SfGrid(12, SfGridWrite.SfG_Jump).Text)
                       ' Ticking Pause in turn clears Restart.
                       SfGridRead.SfGrid_Checkboxes_Evaluate(12, SfGridWrite.SfG_Pause)
                       Assert.False(Buffer.Restart(12))
                       Assert.Equal("o", Form.SfGrid(12, SfGridWrite.SfG_Restart).Text)
                       ' A second click turns Pause off again.
                       SfGridRead.SfGrid_Checkboxes_Evaluate(12, SfGridWrite.SfG_Pause)
                   End Sub, 12)
    End Sub

    <Fact>
    Public Sub FadeInRisesFromSilenceAndStopFadesOutBeforeTheChannelStops()
        OnChannels(Sub()
                       Audio.LoadSound(12, Wav("fades", 5000))
                       Audio.SetFades(12, True)
                       ' Fade times are given as text in seconds, here 0.5 s each.
                       Audio.SetFadeIn(12, "0.5")
                       Audio.SetFadeOut(12, "0.5")
                       Audio.PlayButtonPressed(12)
                       ' Right after the press the volume is still near silence, below -50.
                       Assert.True(FENNEVIA.ADJS_Get_Volume(12) < -50)
                       ' The fade-in has to reach 0 within the PumpUntil wait.
                       Assert.True(PumpUntil(Function() FENNEVIA.ADJS_Get_Volume(12) = 0))
                       Audio.StopButtonPressed(12)
                       ' 100 ms into a 0.5 s fade-out the channel still plays at a reduced volume,
                       ' so a stop waits for the fade before the channel stops.
                       ProgramThread.Pump(100)
                       Assert.Equal(enumPlayerStatus.playerstatusPlaying, Status(12))
                       Assert.True(FENNEVIA.ADJS_Get_Volume(12) < 0)
                       Assert.True(Stopped(12))
                   End Sub, 12)
    End Sub

    <Fact>
    Public Sub CueListControlEventPlaysAnotherChannelWhenItsCuePointIsReached()
        OnChannels(Sub()
                       Audio.LoadSound(13, Wav("cue source", 2000))
                       Audio.LoadSound(14, Wav("cue target", 2000))
                       ' Cue 1 on channel 13 is a Control event that plays channel 14 at 300 ms.
                       ' The buffer entries describe the event, and Add_CuePointToChannel places
                       ' the point on the player.
                       Buffer.ChannelCueList_Function(13, 1) = "Control"
                       Buffer.ChannelCueList_Parameter1(13, 1) = "Channel 14"
                       Buffer.ChannelCueList_Parameter2(13, 1) = "Play"
                       Buffer.ChannelCueList_Time(13, 1) = 300
                       Buffer.ChannelCueList_Active(13, 1) = True
                       Forms.CueList.Add_CuePointToChannel(13, 1, 300)
                       Audio.PlayButtonPressed(13)
                       ' At 150 ms the cue has not been reached, so channel 14 must still be
                       ' stopped.
                       ProgramThread.Pump(150)
                       Assert.Equal(enumPlayerStatus.playerstatusStopped, Status(14))
                       Assert.True(PumpUntil(Function() Status(14) = enumPlayerStatus.playerstatusPlaying))
                       ' Reaching the cue is also reported on the status bar together with its
                       ' cue-list index.
                       Assert.Contains("Cue-List Index: 1", Form.stbStatus.Text)
                   End Sub, 13, 14)
    End Sub

    <Fact>
    Public Sub CueListMenuActsOnTheCueRowLastClickedAndLeavesNoStaleCuePoints()
        OnChannels(Sub()
                       Dim cues = Forms.CueList, grid = Forms.CueList.SfCueListGrid
                       ' Right-clicks 2 px inside column 1 of the given row through the grid's
                       ' protected OnMouseDown. This is how the menu actions learn which row was
                       ' clicked last.
                       Dim click = Sub(row As Integer)
                                       Dim cell = grid.RangeInfoToRectangle(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cell(row, 1))
                                       Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, cell.X + 2, cell.Y + 2, 0))
                                   End Sub
                       cues.Show()
                       Main.SelectChannel(13)
                       ' Row 0 is the header. Removing a cue point from it must neither fail nor
                       ' change the header text checked at the end.
                       click(0)
                       cues.mnuRemoveCuePoint.PerformClick()
                       Audio.LoadSound(13, Wav("cue paste", 2000))
                       Buffer.ChannelCueList_Active(13, 1) = True
                       cues.Add_CuePointToChannel(13, 1, 300)
                       click(2)
                       cues.mnuCopyCuePoint.PerformClick()
                       click(1)
                       cues.mnuPasteCuePoint.PerformClick()
                       cues.mnuGetSoundEndTC.PerformClick()
                       ' The copy, paste and sound-end actions on rows 2 and 1 are expected to
                       ' leave no cue point on the player.
                       Dim pointsLeft = Form.ADJS.CuePointsGetCount(13)
                       ' Four points are placed at 100, 200, 300 and 400 ms, and pasting the cue
                       ' list is expected to remove them as well.
                       For row = 1 To 4
                           cues.Add_CuePointToChannel(13, row, 100 * row)
                       Next
                       cues.mnuCueListPaste.PerformClick()
                       cues.Hide()
                       Assert.Equal({0, 0}, {pointsLeft, Form.ADJS.CuePointsGetCount(13)})
                       ' The header cells still hold their column titles.
                       Assert.Equal({"Active", "Min:Sec:Msec"}, {grid(0, 1).Text, grid(0, 2).Text})
                   End Sub, 13)
    End Sub

    <Fact>
    Public Sub CueButtonFindsTheCueInPointAfterSilenceAndPlayStartsThere()
        OnChannels(Sub()
                       ' The sound is made with 600 as its third argument, and the cue search is
                       ' expected to find a point between 595 and 605 ms.
                       Audio.LoadSound(15, Wav("cue in", 2000, 600))
                       Form.SfGrid(15, SfGridWrite.SfG_Cuebutton).Description = "6"
                       SfGridRead.SfGrid_PushButtons_Evaluate(15, SfGridWrite.SfG_Cuebutton, True)
                       Assert.InRange(Buffer.CueInPoint(15), 595, 605)
                       ' Playback then starts from the cue-in point, at most about 100 ms after
                       ' it.
                       Audio.PlayButtonPressed(15)
                       Assert.InRange(Position(15), 595, 700)
                   End Sub, 15)
    End Sub

    <Fact>
    Public Sub CueInSearchOnASilentSoundReportsNoPointAndResetsTheCueIn()
        OnChannels(Sub()
                       Audio.LoadSound(15, Wav("silent", 1000, 1000))
                       ' A cue-in of 400 is set first so that the reset to 0 can be seen.
                       Audio.SetCueIn(15, 400)
                       Dim shown = ProgramThread.Dialogs.Count
                       FENNEVIA.ADJS_FindCueInPoint(15, False)
                       Assert.Equal(0, Buffer.CueInPoint(15))
                       ' Exactly one message box is expected from the search that found no point.
                       Assert.Equal(shown + 1, ProgramThread.Dialogs.Count)
                   End Sub, 15)
    End Sub

End Class
