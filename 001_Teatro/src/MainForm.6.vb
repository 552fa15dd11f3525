' Handles the main window's meter-scale toggle, the sound, output, info and preset lists, the
' logging grid, and the events raised by the ADJS audio engine. A click or an Up/Down key in the
' sound list either loads the selected sound at once through LoadSoundBasedOnIndex followed by
' CueList.UpdateChannelAutoCues, or, when UseLoadDelay is set, arms SoundListTimer and stamps
' SoundList_KeyPressTime. Alt-drag reordering shares state between MouseDown and DragDrop:
' MouseDown stores the source index, text and path in the Soundlist_DragDrop fields and raises
' Soundlist_DragDropInProgress, which DragDrop reads to tell an internal move from a drop of
' outside files. Engine callbacks drive playback through the per-channel fade flags,
' Preset_TempBuffer settings and EndOfSound_Chain, and feed the level meters, the hosted grids and
' the CD ripping progress form.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flips RMS_Scale and sets the button text to the new mode. RMS_Scale is also passed to
    ''' ADJS.StreamPeakLevelsGet in the VU meter handler, so one click changes both the meter
    ''' readings and the scale label.
    ''' </summary>
    Private Sub btnRMSScale_Click(sender As Object, e As EventArgs) Handles btnRMSScale.Click

        If RMS_Scale = True Then
            RMS_Scale = False
            btnRMSScale.Text = "Peak"
            Call Draw_Mixer_dB_Scale()
        Else
            RMS_Scale = True
            btnRMSScale.Text = "RMS"
            Call Draw_Mixer_dB_Scale()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lblScale as one tick per line, joined with CR LF. In RMS mode five "-" lines come
    ''' before the "0" mark, placing it on the sixth line; in Peak mode "0" is the first line, so
    ''' the zero mark moves to match the selected meter mode.
    ''' </summary>
    Sub Draw_Mixer_dB_Scale()

        If RMS_Scale = True Then
            lblScale.Text = "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "0" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-"
        Else
            lblScale.Text = "0" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-" + Chr(13) & Chr(10) + "-"
        End If

    End Sub

    Private Sub lstSounds_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstSounds.MouseClick

    End Sub

    ''' <summary>
    ''' Entries containing "&gt;" are captions (DrawItem paints them green), so a double-click opens
    ''' the caption rename instead of acting on a sound.
    ''' </summary>
    Private Sub lstSounds_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstSounds.MouseDoubleClick

        If lstSounds.Items.Count < 1 Then Exit Sub

        If CStr(lstSounds.Items.Item(lstSounds.SelectedIndex)).Contains(">") = True Then MainMenus.Menu_SoundlistRenameCaption(Nothing, Nothing)

    End Sub

    Private Sub lstSounds_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSounds.MouseDown

        ' wenn es einen Fehler gibt,
        ' kann es durch das 'TABLE Autoscroll Set / Reset' bei Play Event kommen !!!
        ' in dem Fall den Timer dazwischen anhalten !

        On Error GoTo L1

        ' If nothing is selected, the selection is restored from the channel's stored list index
        ' so that the code below has a valid SelectedIndex to work with.
        If lstSounds.Items.Count > 0 And lstSounds.SelectedIndex = -1 Then
            lstSounds.SelectedIndex = Preset_TempBuffer.PathlistIndex(SelectedChannel)
            lstSounds.Refresh()
        End If

        ' Only a plain left click without Shift loads or drags; other buttons, and Shift-clicks,
        ' keep just the listbox's own selection behaviour.
        If e.Button = MouseButtons.Left And My.Computer.Keyboard.ShiftKeyDown = False Then

            If lstSounds.Items.Count > 0 Then

                ' Drag & Drop Sort mit ALT Key
                If My.Computer.Keyboard.AltKeyDown Then
                    ' The source index, text and path are saved before the drag starts, because
                    ' DragDrop needs them after the listbox entry has been removed.
                    Soundlist_DragDropIndex = lstSounds.SelectedIndex
                    Soundlist_DragDropItem = CStr(lstSounds.Items.Item(lstSounds.SelectedIndex))
                    Soundlist_DragDropPath = Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, lstSounds.SelectedIndex)
                    Soundlist_DragDropInProgress = True
                    ' DoDragDrop does not return until the drop ends, so the flag is true for the
                    ' whole drag and is cleared again here even if DragDrop never ran.
                    lstSounds.DoDragDrop(lstSounds.SelectedItem, DragDropEffects.Move)
                    Soundlist_DragDropInProgress = False
                    Exit Sub

                End If

                ' LOAD SOUND

                If UseLoadDelay = True Then

                    ' The timer is started only when it is idle, while the tick count is refreshed
                    ' on every click. Rapid clicks therefore reuse one running 50 ms timer and
                    ' only move the timestamp forward.
                    If SoundListTimer.Enabled = False Then
                        SoundListTimer.Interval = 50
                        SoundListTimer.Enabled = True
                        SoundListTimer.Start()   '***>lstSounds_KeyPressed Ref***
                    End If
                    SoundList_KeyPressTime = My.Computer.Clock.TickCount

                Else

                    '***CALL LOAD CHANNEL***
                    '***Loading channels by clicking in the playlist***
                    If lstSounds.Items.Count > 0 Then
                        ' The channel's auto cues are updated after the sound is loaded, so they
                        ' follow the newly selected entry.
                        LoadSoundBasedOnIndex(SelectedChannel, lstSounds.SelectedIndex, False, True, True)
                        CueList.UpdateChannelAutoCues(SelectedChannel)
                    End If

                End If

            End If

        End If

L1:

    End Sub

    Private Sub lstSounds_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSounds.MouseMove

        Dim strToolTip As String = ""

        ' The tooltip is worked out only while no mouse button is down; during a click or drag
        ' strToolTip stays empty and the tooltip is cleared.
        If e.Button = Windows.Forms.MouseButtons.None Then
            With lstSounds
                Dim mouseLoc As System.Drawing.Point = .PointToClient(System.Windows.Forms.Cursor.Position)
                Dim idx As Integer = .IndexFromPoint(mouseLoc)
                If idx >= 0 Then
                    Dim itemString As String = .Items(idx).ToString()
                    Using g As System.Drawing.Graphics = .CreateGraphics()
                        ' The width is measured with GenericTypographic, which leaves out padding,
                        ' so the tooltip appears only when the entry text is wider than the list's
                        ' client area, that is, when it is cut off.
                        Dim itemSize As Integer = CInt(g.MeasureString(itemString, .Font, 0, System.Drawing.StringFormat.GenericTypographic).Width)
                        If itemSize > .ClientRectangle.Width Then strToolTip = itemString
                    End Using
                End If
            End With
        End If

        ' SetToolTip is called only when the text changes, so moving within the same item does not
        ' reset the tooltip on every MouseMove.
        If Not SoundlistToolTip.GetToolTip(lstSounds) = strToolTip Then SoundlistToolTip.SetToolTip(lstSounds, strToolTip)

    End Sub

    Private Sub lstSounds_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSounds.MouseEnter

        ' Focus is taken only while this form is the active window, so hovering over the list does
        ' not pull focus from another window.
        If MainForm.ActiveForm Is Me Then lstSounds.Focus() Else Exit Sub

    End Sub

    Private Sub lstSounds_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSounds.MouseLeave

        SoundlistToolTip.SetToolTip(lstSounds, "")

    End Sub


    Private Sub lstSounds_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSounds.DragEnter

        ' Every drag over the list is offered as Move, both for internal reordering and for files
        ' dropped from outside.
        e.Effect = DragDropEffects.Move

    End Sub

    Private Sub lstSounds_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstSounds.DragOver

        ' DragEventArgs.Y is in screen coordinates, so the list edges are converted with the
        ' form's PointToScreen before comparing. Any error, such as a TopIndex that cannot be set,
        ' ends the handler silently.
        On Error GoTo L0

        ' Dragging within 100 pixels of the list's top or bottom edge scrolls by one item for each
        ' DragOver event.
        Const scrollUpLimit As Integer = 100

        ' For a list at Top 50 and Height 400, scrolling down starts below form y 350 and
        ' scrolling up starts above form y 150. For a list less than 200 pixels high the two zones
        ' overlap, and a point in both applies +1 then -1, giving no net scroll.
        If e.Y > PointToScreen(New Point(lstSounds.Left, lstSounds.Top + lstSounds.Height - scrollUpLimit)).Y Then
            With lstSounds
                .TopIndex += 1
            End With
        End If

        If e.Y < PointToScreen(New Point(lstSounds.Left, lstSounds.Top + scrollUpLimit)).Y Then
            With lstSounds
                .TopIndex -= 1
            End With
        End If

L0:
    End Sub

    Private Sub lstSounds_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSounds.DragDrop

        ' DRAG & DROP UP & DOWN

        On Error GoTo L0

        Dim LocationPoint As Point
        LocationPoint = lstSounds.PointToClient(System.Windows.Forms.Cursor.Position)
        Dim sCurrIndex As Integer = lstSounds.IndexFromPoint(LocationPoint)
        Dim bIsOnline As Boolean = False

        ' A drop below the last item, or on an empty list, gives -1 and is treated as index 0, so
        ' the item goes to the top.
        If sCurrIndex = -1 Then sCurrIndex = 0

        ' The flag set in MouseDown separates an Alt-drag reorder from files dragged in from
        ' outside. Outside data in any format other than FileDrop is ignored.
        If Soundlist_DragDropInProgress = False Then

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then

                Dim MyFiles() As String
                MyFiles = e.Data.GetData(DataFormats.FileDrop)
                Dim i As Integer

                For i = 0 To MyFiles.Length - 1

                    ' Files that fail ADJS_IsValidSoundfile are skipped without advancing the
                    ' index, so the valid files keep their drop order in one block. For example,
                    ' dropping a, bad, b at index 3 puts a at 3 and b at 4.
                    If ADJS_IsValidSoundfile(MyFiles(i)) = True Then
                        If i = 0 Then
                            Insert_Sound(SelectedChannel, MyFiles(i), sCurrIndex, True, True)
                        Else
                            Insert_Sound(SelectedChannel, MyFiles(i), sCurrIndex, False, True)
                        End If
                        sCurrIndex = sCurrIndex + 1
                    End If
                Next

                ' After inserting, the hosted grid sound list and the T3 sound list are refilled,
                ' and the current listbox selection is reselected in both so that all three views
                ' agree.
                SfGridWrite.Fill_Hosted_Soundlist(SelectedChannel)
                SfGridWrite.Select_Hosted_Soundlist_Entry(SelectedChannel, lstSounds.SelectedIndex)
                T3_Interface.T3_FillSoundlist(SelectedChannel)
                T3_Interface.T3_SelectSoundlistEntry(SelectedChannel, lstSounds.SelectedIndex)
                Exit Sub

            End If

        Else

            ' move files

            If sCurrIndex >= 0 Then

                If sCurrIndex = Soundlist_DragDropIndex Then Exit Sub

                ' The online state is read before Delete_Sound removes the entry, because it would
                ' no longer be available afterwards and is needed again when the path is
                ' reinserted.
                bIsOnline = Preset_TempBuffer.ChannelFileList_FileIsOnline(SelectedChannel, Soundlist_DragDropIndex)
                Delete_Sound(SelectedChannel, Soundlist_DragDropIndex, False)

                ' The target index was taken before this removal, so a sound moved downward ends
                ' up after the target item. For example, in A B C D E F, dragging B (1) onto E (4)
                ' removes B and inserts at 4, giving A C D E B F, while dragging E onto B gives A
                ' E B C D F.
                lstSounds.Items.RemoveAt(Soundlist_DragDropIndex)
                Insert_Sound(SelectedChannel, Soundlist_DragDropPath, sCurrIndex, True, bIsOnline)
                Soundlist_DragDropInProgress = False

            End If

        End If

L0:
    End Sub

    Private Sub lstSounds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstSounds.KeyDown

        Select Case e.KeyCode

        ' These keys are suppressed so that PageUp, PageDown, Home and End never move the
        ' selection in one jump; only Up and Down, which trigger loading in KeyUp, move through
        ' the list.
        Case Keys.PageUp, Keys.PageDown, Keys.End, Keys.Home
            e.SuppressKeyPress = True

        End Select

    End Sub

    Private Sub lstSounds_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstSounds.KeyUp

        On Error GoTo L1

        ' Work is done on key release, after the listbox has already moved its selection on
        ' KeyDown, so SelectedIndex is the new entry. Alt+Up and Alt+Down move the sound instead
        ' of loading.
        If e.Alt = True Then

            Select Case e.KeyCode

            Case Keys.Up
                Move_Sound_Up(SelectedChannel)

            Case Keys.Down
                Move_Sound_Down(SelectedChannel)

            End Select

        Else  ' Not ALT

            Select Case e.KeyCode

            Case Keys.Up, Keys.Down

                ' LOAD SOUND

                If UseLoadDelay = True Then

                    ' This is the same delayed or immediate loading as a mouse click in
                    ' lstSounds_MouseDown, so keyboard and mouse selection behave the same.
                    If SoundListTimer.Enabled = False Then
                        SoundListTimer.Interval = 50
                        SoundListTimer.Enabled = True
                        SoundListTimer.Start()   '***>lstSounds_KeyPressed Ref***
                    End If
                    SoundList_KeyPressTime = My.Computer.Clock.TickCount

                Else

                    '***CALL LOAD CHANNEL***
                    '***Loading channels by clicking in the playlist***
                    If lstSounds.Items.Count > 0 Then
                        LoadSoundBasedOnIndex(SelectedChannel, lstSounds.SelectedIndex, False, True, True)
                        CueList.UpdateChannelAutoCues(SelectedChannel)
                    End If

                End If

            End Select  ' KeyCode

        End If  ' Not ALT

L1:

    End Sub

    Private Sub hscSoundlistChannelNumber_ValueChanged(sender As Object, e As EventArgs) Handles hscSoundlistChannelNumber.ValueChanged

        ' Holding Ctrl sets the scrollbar back to the current channel, which blocks the change.
        ' Setting Value here raises ValueChanged again, but that second call finds the values
        ' equal and selects nothing.
        If My.Computer.Keyboard.CtrlKeyDown = True Then hscSoundlistChannelNumber.Value = SelectedChannel

        If SelectedChannel <> hscSoundlistChannelNumber.Value Then SelectChannel(CShort(hscSoundlistChannelNumber.Value))

    End Sub

    ''' <summary>
    ''' The list is owner-drawn: missing entries in red, captions in green, all others in the item's
    ''' normal colour.
    ''' </summary>
    Private Sub lstSounds_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstSounds.DrawItem

        On Error GoTo L0

        ' --- Don't paint empty space below items ---
        If e.Index = -1 Then Exit Sub
        If Not lstSounds.Items.Count > 0 Then Exit Sub
        Dim istr As String = lstSounds.Items(e.Index).ToString()

        e.DrawBackground()

        ' The "(?)" check comes first, so a missing entry whose text also contains ">" is still
        ' drawn red.
        If istr.Contains("(?)") = True Then
            e.Graphics.DrawString(lstSounds.Items(e.Index).ToString, Soundlist_Font_Missing, System.Drawing.Brushes.Red, e.Bounds)
        Else

            If istr.Contains(">") = True Then
                e.Graphics.DrawString(lstSounds.Items(e.Index).ToString, Soundlist_Font_Caption, System.Drawing.Brushes.Green, e.Bounds)
            Else
                ' The brush is created for each item and disposed straight after drawing; the
                ' stock red and green brushes are not disposed.
                Dim foreBrush As New System.Drawing.SolidBrush(e.ForeColor)
                e.Graphics.DrawString(lstSounds.Items(e.Index).ToString, e.Font, foreBrush, e.Bounds)
                foreBrush.Dispose()
            End If

        End If

        e.DrawFocusRectangle()

L0:
    End Sub

    Sub lstOutputChannel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstOutputChannel.MouseClick

        If lstOutputChannel.SelectedIndex < 0 Then Exit Sub

        Dim OutputDeviceName As String = lstOutputChannel.Items.Item(lstOutputChannel.SelectedIndex).ToString

        ' An empty entry (for example a blank line in the list) leaves the channel's output
        ' unchanged. Otherwise the device is applied to the engine first and then mirrored into
        ' the hosted grid.
        If OutputDeviceName = "" Then Exit Sub

        ChangeOutputDevice(SelectedChannel, OutputDeviceName, False)  ' Hidden_Output_Toogle wird im Menü ausgewertet

        SfGridWrite.Set_Output(SelectedChannel, OutputDeviceName)

    End Sub

    Private Sub lstOutputChannel_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstOutputChannel.DrawItem

    End Sub

    Private Sub lvwSoundInfo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSoundInfo.MouseEnter

        If MainForm.ActiveForm Is Me Then lvwSoundInfo.Focus() Else Exit Sub

    End Sub

    Private Sub lvwSoundInfo_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lvwSoundInfo.MouseClick

        On Error GoTo L0

        ' Only the first row of the info view acts on a click; its second column is used as the
        ' file path. If FocusedItem is Nothing, the error jumps to L0 and the click does nothing.
        If lvwSoundInfo.FocusedItem.Index = 0 Then
            Dim Dateipfad As String   ' *** öffnet den Eplorer und markiert den Dateinamen ***
            Dateipfad = lvwSoundInfo.Items(lvwSoundInfo.FocusedItem.Index).SubItems(1).Text
            ' The /select switch opens Explorer at the file's folder with that file highlighted.
            Shell("explorer.exe /select," & Dateipfad, AppWinStyle.NormalFocus)
        Else
            Exit Sub
        End If

L0:
    End Sub

    Private Sub lstPresets_Click(sender As Object, e As EventArgs) Handles lstPresets.Click

        SelectPresetFromList()

    End Sub


    ''' <summary>
    ''' Any key release, not just the arrow keys, runs the preset selection again, the same as a
    ''' mouse click.
    ''' </summary>
    Private Sub lstPresets_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstPresets.KeyUp

        SelectPresetFromList()

    End Sub

    Private Sub lstPresets_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPresets.MouseEnter

        If MainForm.ActiveForm Is Me Then lstPresets.Focus() Else Exit Sub

    End Sub

    Private Sub lstPresets_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstPresets.DrawItem


    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached to the engine event with AddHandler. A
    ''' channel marked Looped is restarted through PlaySound_Modes and skips the end-of-sound chain.
    ''' </summary>
    Private Sub ADJS_SoundDone(ByVal sender As Object, ByVal e As AudioDjStudio.PlayerEventArgs)

        ' Fehler: *** Wenn per ADJS Play Loop ein Loop Sound abgespielt wird kommt dieses Event dennoch !!! ***

        'Nur ein NEXT SOUND - wenn die Wait Zeit abgelaufen ist !,
        'kein direktes NEXT, somit immer Cue Out bis 0.5 Sek. / resp. Diff von C.Out zu OUT (Manual Fader Time)

        ' !!! PLAY AREA / CHAINED SOUNDS / TIMER !!!

        If Preset_TempBuffer.Looped(e.nPlayerIndex) = True Then
            DP("'ADJS_Sound Done' ausgelöst, obwohl Kanal auf 'Loop' steht! Loop hier ersatzweise ausgelöst!")
            PlaySound_Modes(e.nPlayerIndex)
            Exit Sub
        End If

        ' Kontrolle auch in Audio_PlaySound 'Play Dauer Timer');
        DontJumpOnStop = False

        EndOfSound_Chain(e.nPlayerIndex, False)

    End Sub

    Private Sub ADJS_SoundStopped(ByVal sender As Object, ByVal e As AudioDjStudio.PlayerEventArgs)

        ' On stop, the channel's VST effect buffers are flushed and its grid indicators reset, so
        ' no leftover effect tail or stale meter state carries into the next sound.
        FlushVSTBuffers(e.nPlayerIndex)
        SfGridWrite.Reset_Indicators(e.nPlayerIndex)

    End Sub

    Private Sub ADJS_SoundPaused(ByVal sender As Object, ByVal e As AudioDjStudio.PlayerEventArgs)

        SfGridWrite.Reset_Level_Bars(e.nPlayerIndex)

    End Sub

    Private Sub ADJS_SoundLoaded(sender As Object, e As AudioDjStudio.SoundLoadedEventArgs)



    End Sub

    Private Sub ADJS_VolumeSlideCompleted(ByVal sender As Object, ByVal e As AudioDjStudio.PlayerEventArgs)


        ' CHANNEL JUST PAUSED

        If ADJS_StopChannelAfterFade(e.nPlayerIndex) = True Then

            ' Don't forget this point: if FadeIn is playing and than fade out is activated, the FadeIn must be stopped at the same time.
            ADJS_ChannelIsFadingOut(e.nPlayerIndex) = False
            ADJS_ChannelIsFadingIn(e.nPlayerIndex) = False
            ADJS_StopChannelAfterFade(e.nPlayerIndex) = False

            ' The channel's Pause setting chooses between pausing, which keeps the position and
            ' only silences signals and level bars, and a full stop that turns off random play and
            ' moves on through EndOfSound_Chain.
            If Preset_TempBuffer.Pause(e.nPlayerIndex) = True Then
                ADJS_PauseSound(e.nPlayerIndex)
                ' ACHTUNG:: Assistenz T3S wird hier nicht benutzt. Die Signale sind beim Pause weiterhin in Signallist zu sehen !!
                SendSignalsOFF(e.nPlayerIndex)
                SfGridWrite.Reset_Level_Bars(e.nPlayerIndex)
            Else
                ' CHANNEL JUST STOPPED

                ADJS_StopSound(e.nPlayerIndex, False)
                ' Misc Random Functs
                RandomPlayEnabled = False
                ' *** LOAD SOUND ***
                EndOfSound_Chain(e.nPlayerIndex, False)
            End If
            SystemMessages.AddSystemMessage("Fade-Out completed in channel" & e.nPlayerIndex, "Audio Engine")
        End If


        ' The stop branch above already clears ADJS_ChannelIsFadingIn, so a completed fade-out
        ' never also logs a finished fade-in; this branch handles only plain fade-ins.
        If ADJS_ChannelIsFadingIn(e.nPlayerIndex) = True Then
            ADJS_ChannelIsFadingIn(e.nPlayerIndex) = False
            SystemMessages.AddSystemMessage("Fade-In completed in channel" & e.nPlayerIndex, "Audio Engine")
        End If

    End Sub

    Private Sub ADJS_VUMeterValueChange(ByVal sender As Object, ByVal e As AudioDjStudio.VUMeterValueChangeEventArgs)

        ' **************************
        ' *** AUDIO LEVELMETER 1 ***
        ' **************************

        ' **************************************
        ' Signalerzeugung und Analogauswertung !
        ' **************************************
        Dim Signalchannels As Short = e.nPlayerIndex
        ' Both arrays hold indexes 0 to 8, but only indexes 0 and 1 (left and right) are read
        ' below.
        Dim iRMS(8) As Integer
        Dim iPeakdB(8) As Single

        ' Player index 0 is ignored; only channels from 1 upward update the meters.
        If Signalchannels = 0 Then Exit Sub

        ' RMS_Scale is passed as the last argument, so the levels read here follow the Peak/RMS
        ' button.
        ADJS.StreamPeakLevelsGet(e.nPlayerIndex, iPeakdB, , RMS_Scale)

        '***** Audio Levelmeter Leftchannel *****
        '****************************************

        If e.nPlayerIndex = SelectedChannel Then

            ' CInt rounds to the nearest integer, with halves going to the even number, and the
            ' result is capped at 100 for the bar. For example, 100.6 becomes 101 and is then set
            ' to 100. Values below zero are not clamped.
            iRMS(0) = CInt(iPeakdB(0))
            iRMS(1) = CInt(iPeakdB(1))

            If iRMS(0) > 100 Then iRMS(0) = 100
            If iRMS(1) > 100 Then iRMS(1) = 100

            ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterLeft(e.nPlayerIndex), iRMS(0))
            ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterRight(e.nPlayerIndex), iRMS(1))

        End If

        ' These stored values come from the event's own peak fields, not from the levels read
        ' above, and are recorded for every channel, including channels not shown on the bars.
        ADJS_VU_LeftChannel(Signalchannels) = e.nPeakLeft
        ADJS_VU_RightChannel(Signalchannels) = e.nPeakRight

    End Sub

    Private Sub ADJS_WarnNoOutputDevice(sender As Object, e As System.EventArgs)


    End Sub

    Private Sub ADJS_CdReadTrackStart(ByVal sender As Object, ByVal e As AudioDjStudio.CdTrackEventArgs)

        ' DoEvents lets the progress form repaint while the engine keeps reading.
        CDRippingProgress.pbar1.Value = 0
        Application.DoEvents()

    End Sub

    Private Sub ADJS_CdReadTrackPercentage(ByVal sender As Object, ByVal e As AudioDjStudio.CdTrackPercEventArgs)

        CDRippingProgress.pbar1.Value = e.nPercentage

    End Sub

    Private Sub ADJS_CdReadTrackStop(ByVal sender As Object, ByVal e As AudioDjStudio.CdTrackEventArgs)

        ' CDRippingDone is only set here; the progress bar is left as it was.
        CDRippingDone = True
        Application.DoEvents()

    End Sub

    Private Sub ADJS_ExportToWavStart(ByVal sender As Object, ByVal e As AudioDjStudio.PlayerEventArgs)

        CDRippingProgress.pbar1.Value = 0
        ' The label is English only when UILanguage is exactly "english"; any other value shows
        ' German.
        If UILanguage = "english" Then
            CDRippingProgress.lblReadingCDTrack.Text = "Writing WAV file..."
        Else
            CDRippingProgress.lblReadingCDTrack.Text = "Schreibe WAV Datei..."
        End If
        Application.DoEvents()

    End Sub

    Private Sub ADJS_ExportToWavPerc(ByVal sender As Object, ByVal e As AudioDjStudio.ExportToWavPercEventArgs)

        CDRippingProgress.pbar1.Value = e.nPercentage

    End Sub

    Private Sub ADJS_ExportToWavStop(ByVal sender As Object, ByVal e As AudioDjStudio.ExportToWavStopEventArgs)

        If UILanguage = "english" Then
            CDRippingProgress.lblReadingCDTrack.Text = "Writing WAV file done!"
        Else
            CDRippingProgress.lblReadingCDTrack.Text = "WAV Datei wurde geschrieben!"
        End If
        ' WavWritingDone is the completion signal for the WAV export, set after the label is
        ' updated.
        WavWritingDone = True
        Application.DoEvents()

    End Sub

    Private Sub ADJS_CddbServersListAvailable(ByVal sender As Object, ByVal e As AudioDjStudio.CddbServersListAvailableEventArgs)


        On Error GoTo L0


        ' With no server found, an error is shown and no album request is made.
        If e.nServersCount = 0 Then

            If UILanguage = "english" Then
                MessageBox.Show("Cannot retrieve CDDB servers!", "CDDB Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("CDDB Server nicht erreichbar!", "CDDB Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub

        End If


        If UILanguage = "english" Then
            ' The first server in the returned list is shown, and the album info is then requested
            ' for the drive currently selected in the ripping form's drive combo.
            CDRipping.stbStatus.Text = "CDDB Server found: " & ADJS.CddbGetServerName(0)
        Else
            CDRipping.stbStatus.Text = "CDDB Server gefunden: " & ADJS.CddbGetServerName(0)
        End If

        ADJS.CddbRequestAlbumInfo(CDRipping.cmbCDDrives.SelectedIndex, 0)

L0:

    End Sub

    Private Sub ADJS_CddbAlbumInfoAvailable(ByVal sender As Object, ByVal e As AudioDjStudio.CddbInfoEventArgs)

        ' Replies for a drive other than the one now selected in the ripping form are ignored, so
        ' a late reply cannot fill the track list for the wrong CD.
        If e.nCdDriveIndex <> CDRipping.cmbCDDrives.SelectedIndex Then Exit Sub

        If e.bSuccess = False Then

            If UILanguage = "english" Then
                MessageBox.Show("CDDB info not available!", "CDDB Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("CDDB Info nicht verfügbar!", "CDDB Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Else

            CDRipping.FillTracksListFromCDDB(e.nCdDriveIndex)

        End If

    End Sub

    Private Sub ADJS_CuePointReached(ByVal sender As Object, ByVal e As AudioDjStudio.CuePointReachedEventArgs)

        ' The cue point name is read as a number with Val, which stops at the first non-numeric
        ' character: "12abc" gives 12, and a name with no leading digits gives 0.
        CueList.Trigger_CueList_Events(e.nPlayerIndex, CInt(Val(e.strCuePointName)), e.nPosition)

    End Sub

    Private Sub ADJS_VstParamChangedValue(ByVal sender As Object, ByVal e As AudioDjStudio.VstParamChangedEventArgs)

        ' Slots 1 to 64 of both effect ID arrays are scanned; slot 0 is never checked. A matching
        ' ID in the first array is stored as effect bank 1 and in the second as bank 2, and an ID
        ' found in several slots triggers one update for each match.
        For i As Short = 1 To 64

            If VST_ID_FX1(i) = e.nIdVst Then Update_PresetTempBuffer_WithVSTParameters(e.nPlayerIndex, VST_ID_FX1(i), 1)
            If VST_ID_FX2(i) = e.nIdVst Then Update_PresetTempBuffer_WithVSTParameters(e.nPlayerIndex, VST_ID_FX2(i), 2)

        Next

    End Sub

    Private Sub MenuStrip1_MouseEnter(sender As Object, e As EventArgs) Handles MenuStrip1.MouseEnter

    End Sub

    Private Sub SfGridLogging_MouseDown(sender As Object, e As MouseEventArgs) Handles SfGridLogging.MouseDown

        ' Hier unbedingt rein, weil der Bereich ausserhalb der selectable mouse area nicht angeklickt wird !

        Dim Pt As New Point(e.X, e.Y)
        Dim gridRowIndex As Integer = 0
        Dim gridColIndex As Integer = 0
        ' PointToRowCol turns the click position into a grid row and column, which are then passed
        ' on to select the log row.
        SfGridLogging.PointToRowCol(Pt, gridRowIndex, gridColIndex)

        Select_Log_Row_Header(gridRowIndex, gridColIndex)

    End Sub

    Private Sub SfGridLogging_KeyDown(sender As Object, e As KeyEventArgs) Handles SfGridLogging.KeyDown

        ' *** VERY IMPORTANT TO ADD THIS SUPRESS KEY TO DISABLE THE BUILDIN KEY DOWN AND UP EVENTS ! ***

        Select Case e.KeyCode
            Case Keys.F2

                ' Suppressing F2 keeps the grid from starting its own cell edit with that key.
                e.SuppressKeyPress = True

        End Select

    End Sub

    Private Sub SfGridLogging_CurrentCellKeyDown(sender As Object, e As KeyEventArgs) Handles SfGridLogging.CurrentCellKeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                ' Enter commits the current cell edit. The other listed keys have empty cases and
                ' keep the grid's default handling.
                SfGridLogging.CurrentCell.EndEdit()

            Case Keys.Back

            Case Keys.Left

            Case Keys.Right

            Case Keys.Delete

        End Select

    End Sub

    ' *** DISABLE COLUMN ROW HEADER SELECT/RESIZE ***
    ' ***********************************************
    Private Sub SfGridLogging_ResizingColumns(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridResizingColumnsEventArgs) Handles SfGridLogging.ResizingColumns

        ' A resize whose column range starts at column 0 (the row header column) is cancelled, so
        ' that header column keeps its width.
        If e.Columns.Left = 0 Then e.Cancel = True

    End Sub

End Class 'MainForm
