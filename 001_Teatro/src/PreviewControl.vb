''' <summary>
''' A preview player window that drives sound channel 0 through the ADJS_ routines, with play, pause
''' and stop radio buttons, hold-to-spool buttons and a position slider. A timer polls the channel
''' to update the time label and slider, and it stops itself once playback ends. Dragging the slider
''' suspends those timer updates, shows the target time while dragging and seeks on release. Closing
''' only hides the form and unloads the sound, and the window position is kept in PreviewControlTop
''' and PreviewControlLeft between openings.
''' </summary>
Public Class PreviewControl

    ''' <summary>
    ''' Target position in whole seconds, computed while the slider is dragged and applied on mouse
    ''' release.
    ''' </summary>
    Private NewPlayPosition As Integer = 0
    ''' <summary>
    ''' True while the slider is held, so the timer does not overwrite the value the user is
    ''' dragging.
    ''' </summary>
    Private NoPositionUpdate As Boolean = False

    Private Sub PreviewControl_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' A stored coordinate of zero or less counts as not yet saved, so the form keeps its
        ' default placement.
        If PreviewControlTop > 0 And PreviewControlLeft > 0 Then
            Me.Top = PreviewControlTop
            Me.Left = PreviewControlLeft
        End If

        lblPlaybackPosition.Text = "00:00:00"

        ' If channel 0 is already playing when the window reappears, the buttons, label and timer
        ' are brought back in sync with it.
        If ADJS_ChannelIsPlaying(0) Then
            rbtnPlay.Checked = True
            lblPlaybackPosition.Text = ADJS_GetPlaybackPositionString(0, True, True)
            tmrPlaybackPosition.Enabled = True
        End If

    End Sub

    Private Sub PreviewControl_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate

        PreviewControlTop = Me.Top
        PreviewControlLeft = Me.Left

    End Sub

    Private Sub PreviewControl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Frees the preview sound so that the next opening starts with nothing loaded.
        If ADJS_SoundIsLoaded(0) Then
            ADJS_CloseSound(0)
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
            tmrPlaybackPosition.Enabled = False
        End If

        PreviewControlTop = Me.Top
        PreviewControlLeft = Me.Left
        lblPreviewSoundname.Text = ""

        Me.Hide() 'Form verstecken, sonst kann es nicht mehr geöffnet wreden.
        e.Cancel = True

    End Sub

    Private Sub chkAlwaysOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysOnTop.CheckedChanged

        Me.TopMost = chkAlwaysOnTop.Checked

    End Sub

    Private Sub tmrPlaybackPosition_Tick(sender As Object, e As EventArgs) Handles tmrPlaybackPosition.Tick
        ' Any error in the tick ends it silently through L0.
        On Error GoTo L0

        If NoPositionUpdate Then Exit Sub

        If ADJS_ChannelIsPlaying(0) Then 'Abfrage, ob noch ein Playback läuft.
            lblPlaybackPosition.Text = ADJS_GetPlaybackPositionString(0, True, False)
            ' Maps seconds onto the slider range, e.g. Maximum 1000, length 200000 ms (200 s),
            ' position 50 s gives 1000 / 200 * 50 = 250.
            sldPosition.Value = sldPosition.Maximum / (ADJS_GetSoundLengthMSec(0) / 1000) * ADJS_GetPlaybackPositionSec(0)
        Else 'Wenn nicht den Timer beenden.
            ' Playback has ended on its own, so the timer stops and the controls reset to the
            ' stopped state.
            tmrPlaybackPosition.Enabled = False
            lblPlaybackPosition.Text = "00:00:00"
            sldPosition.Value = 0
            rbtnStop.Checked = True
        End If
        Exit Sub
L0:     'Falls plötzlich kein Sound mehr im Teatro, springt er hier raus.
    End Sub

    Private Sub rbtnPlay_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPlay.MouseDown

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub

        If ADJS_ChannelIsPlaying(0) = False Then
            PlaySound_Chain(0)
            tmrPlaybackPosition.Enabled = True 'Timer wird gestartet.
        End If

    End Sub

    Private Sub rbtnPause_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPause.MouseDown

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub

        ' The timer is stopped first so the label and slider freeze at the paused position.
        tmrPlaybackPosition.Enabled = False
        Preview_Pause()

    End Sub

    Private Sub rbtnStop_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnStop.MouseDown

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub

        ' Stopping acts only on a running or paused channel, and it resets the slider and time
        ' label.
        If ADJS_ChannelIsPlaying(0) Or ADJS_ChannelIsPaused(0) Then
            Preview_Stop()
            tmrPlaybackPosition.Enabled = False
            sldPosition.Value = 0
            lblPlaybackPosition.Text = "00:00:00"
        End If

    End Sub

    ''' <summary>
    ''' Holding the button spools through the sound, and MouseUp stops the spooling and moves focus
    ''' back to the matching button.
    ''' </summary>
    Private Sub btnRewind_MouseDown(sender As Object, e As EventArgs) Handles btnRewind.MouseDown

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub
        SpoolRewind(0)

    End Sub

    Private Sub btnRewind_MouseUp(sender As Object, e As MouseEventArgs) Handles btnRewind.MouseUp

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub
        SpoolStop()
        PreviewControlRemoveFocus()

    End Sub

    Private Sub btnForward_MouseDown(sender As Object, e As EventArgs) Handles btnForward.MouseDown

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub
        SpoolForward(0)

    End Sub

    Private Sub btnForward_MouseUp(sender As Object, e As MouseEventArgs) Handles btnForward.MouseUp

        If ADJS_SoundIsLoaded(0) = False Then Exit Sub
        SpoolStop()
        PreviewControlRemoveFocus()

    End Sub

    ''' <summary>
    ''' Moves focus to the button that matches the channel state. The paused check runs last, so it
    ''' takes precedence over play and stop.
    ''' </summary>
    Public Sub PreviewControlRemoveFocus()

        If ADJS_ChannelIsPlaying(0) Then 'Prüfen, ob der Sound noch weiterspielt und dementsprechend den Focus setzen.
            rbtnPlay.Select()
        ElseIf ADJS_ChannelIsPlaying(0) = False Then
            rbtnStop.Select()
        End If
        If ADJS_ChannelIsPaused(0) Then rbtnPause.Select() 'Wenn der Sound pausiert ist, den Fokus setzen

    End Sub

    Private Sub sldPosition_Scroll(sender As Object, e As EventArgs) Handles sldPosition.Scroll

        ' Inverse of the tick mapping, e.g. 200 s / 1000 * 250 = 50 s, rounded to a whole number
        ' when stored in the Integer.
        NewPlayPosition = (ADJS_GetSoundLengthMSec(0) / 1000) / sldPosition.Maximum * sldPosition.Value
        lblPlaybackPosition.Text = ConvertSecondsToTimeString(NewPlayPosition)

    End Sub

    Private Sub sldPosition_MouseDown(sender As Object, e As MouseEventArgs) Handles sldPosition.MouseDown

        NoPositionUpdate = True

    End Sub

    Private Sub sldPosition_MouseUp(sender As Object, e As MouseEventArgs) Handles sldPosition.MouseUp

        ' Seeks only on release, then lets the timer resume its updates.
        ADJS_SetPlaybackPosition(0, CUInt(NewPlayPosition), 1)
        NoPositionUpdate = False

    End Sub

End Class
