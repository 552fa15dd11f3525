''' <summary>
''' Turns mouse input over the mixer's on-screen controls into settings for the selected channel;
''' the controls are a vertical volume fader plus EQ gain, pan and varispeed knobs drawn as frames
''' from image lists. Hovering a control sets its _Selected flag. Wheel steps, vertical drags and
''' double-clicks then act on the first selected control: they change its picture index or fader
''' Top, convert that to a value, and pass it to the setters and SfGridWrite. During a drag,
''' Global_MouseMove and the ...FromMouseMove functions share MouseYStartPosition,
''' MouseYPreviousPosition, MouseYPosition and MouseYDirection. The Set...Knob methods run the other
''' way: they read Preset_TempBuffer to redraw a control and store its index, so later steps
''' continue from the frame shown.
''' </summary>
Module MouseKnob
    Public MouseYPosition As Integer
    Public MouseYPreviousPosition As Integer
    Public MouseYStartPosition As Integer
    ''' <summary>
    ''' True when the last processed drag step moved down the screen (Y increasing), false when it
    ''' moved up; Global_MouseMove compares it with the next step to detect a reversal.
    ''' </summary>
    Public MouseYDirection As Boolean
    ''' <summary>
    ''' Y offset inside the fader knob where the left button went down, so a drag keeps that same
    ''' point of the knob under the pointer.
    ''' </summary>
    Public FaderKnobGrabPoint As Integer
    Public FaderKnob_Selected As Boolean = False
    Public Pan_Selected As Boolean = False
    Public Varispeed_Selected As Boolean = False
    ''' <summary>
    ''' Allowed range for pboxFaderKnob.Top in grpVolumeFader coordinates; a smaller Top is higher
    ''' on screen and louder, with 40 the top end stop and 265 the bottom one.
    ''' </summary>
    Public FaderKnobUpperLimit As Integer = 40
    Public FaderKnobLowerLimit As Integer = 265
    ''' <summary>
    ''' Pixels per fader position step: the 225-pixel travel divided by 1.88 gives positions from 0
    ''' (Top 265) to 119.7 rounded to 120 (Top 40).
    ''' </summary>
    Public FaderKnobScaling As Double = 1.88
    Public FaderKnobPosition As Integer = 0
    ''' <summary>
    ''' Current frame index in each knob's image list; 50, 20 and 15 are the centre frames, matching
    ''' the images InitializeKnobGraphics sets.
    ''' </summary>
    Public Pan_PictureIndex As Integer = 50
    Public Varispeed_PictureIndex As Integer = 20
    Public EQHighGain_Selected As Boolean = False
    Public EQHiMidGain_Selected As Boolean = False
    Public EQLoMidGain_Selected As Boolean = False
    Public EQLowGain_Selected As Boolean = False
    Public EQHighGain_PictureIndex As Integer = 15
    Public EQHiMidGain_PictureIndex As Integer = 15
    Public EQLoMidGain_PictureIndex As Integer = 15
    Public EQLowGain_PictureIndex As Integer = 15


    ''' <summary>
    ''' Entering a control marks it selected, and that flag is what MainForm_MouseWheel and
    ''' Global_MouseMove test to decide what to change. Leaving clears the flag, so with the pointer
    ''' off every control, wheel and drag input change nothing. The same enter/leave pair is
    ''' repeated for each control below.
    ''' </summary>
    Public Sub pboxFaderKnob_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxFaderKnob.Focus()
        FaderKnob_Selected = True
    End Sub
    Public Sub pboxFaderKnob_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FaderKnob_Selected = False
    End Sub
    Public Sub pboxEQHighGain_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxEQHighGain.Focus()
        EQHighGain_Selected = True
    End Sub
    Public Sub pboxEQHighGain_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EQHighGain_Selected = False
    End Sub
    Public Sub pboxEQHiMidGain_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxEQHiMidGain.Focus()
        EQHiMidGain_Selected = True
    End Sub
    Public Sub pboxEQHiMidGain_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EQHiMidGain_Selected = False
    End Sub
    Public Sub pboxEQLoMidGain_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxEQLoMidGain.Focus()
        EQLoMidGain_Selected = True
    End Sub
    Public Sub pboxEQLoMidGain_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EQLoMidGain_Selected = False
    End Sub
    Public Sub pboxEQLowGain_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxEQLowGain.Focus()
        EQLowGain_Selected = True
    End Sub
    Public Sub pboxEQLowGain_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EQLowGain_Selected = False
    End Sub

    Public Sub pboxPan_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxPan.Focus()
        Pan_Selected = True
    End Sub
    Public Sub pboxPan_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Pan_Selected = False
    End Sub
    Public Sub pboxVarispeed_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.pboxVarispeed.Focus()
        Varispeed_Selected = True
    End Sub
    Public Sub pboxVarispeed_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Varispeed_Selected = False
    End Sub

    ''' <summary>
    ''' One notch changes the selected control by one step, up for a positive Delta and down for a
    ''' negative one; a Delta of -1, 0 or 1 is ignored. Select Case True runs only the first case
    ''' whose flag is set, in the order written, so at most one control changes per event.
    ''' </summary>
    Public Sub MainForm_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Delta > 1 Then
            Select Case True
                Case FaderKnob_Selected
                    ' Passes a step of 0.1 to Inc_Dec_Volume when Shift is held, otherwise 1; the
                    ' resulting volume is then copied across the grid's current edit selection.
                    If My.Computer.Keyboard.ShiftKeyDown = True Then
                        Inc_Dec_Volume(SelectedChannel, True, 0.1)
                    Else
                        Inc_Dec_Volume(SelectedChannel, True, 1)
                    End If

                    Call SfGridWrite.Copy_Setting_To_Range("Volume", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
                Case EQHighGain_Selected
                    ' Each knob stops at its last frame (30 for EQ gain, 100 for pan, 40 for
                    ' varispeed), so further notches redraw the same frame and resend the same
                    ' value. The image is replaced before the value is applied, and Refresh forces
                    ' an immediate repaint.
                    If EQHighGain_PictureIndex < 30 Then
                        EQHighGain_PictureIndex = EQHighGain_PictureIndex + 1
                    End If
                    MainForm.pboxEQHighGain.Image = Images.imgKnobsEQGain.Images(EQHighGain_PictureIndex)
                    CalculateEQHighGain(EQHighGain_PictureIndex)
                    MainForm.pboxEQHighGain.Refresh()
                Case EQHiMidGain_Selected
                    If EQHiMidGain_PictureIndex < 30 Then
                        EQHiMidGain_PictureIndex = EQHiMidGain_PictureIndex + 1
                    End If
                    MainForm.pboxEQHiMidGain.Image = Images.imgKnobsEQGain.Images(EQHiMidGain_PictureIndex)
                    CalculateEQHiMidGain(EQHiMidGain_PictureIndex)
                    MainForm.pboxEQHiMidGain.Refresh()
                Case EQLoMidGain_Selected
                    If EQLoMidGain_PictureIndex < 30 Then
                        EQLoMidGain_PictureIndex = EQLoMidGain_PictureIndex + 1
                    End If
                    MainForm.pboxEQLoMidGain.Image = Images.imgKnobsEQGain.Images(EQLoMidGain_PictureIndex)
                    CalculateEQLoMidGain(EQLoMidGain_PictureIndex)
                    MainForm.pboxEQLoMidGain.Refresh()
                Case EQLowGain_Selected
                    If EQLowGain_PictureIndex < 30 Then
                        EQLowGain_PictureIndex = EQLowGain_PictureIndex + 1
                    End If
                    MainForm.pboxEQLowGain.Image = Images.imgKnobsEQGain.Images(EQLowGain_PictureIndex)
                    CalculateEQLowGain(EQLowGain_PictureIndex)
                    MainForm.pboxEQLowGain.Refresh()
                Case Pan_Selected
                    If Pan_PictureIndex < 100 Then
                        Pan_PictureIndex = Pan_PictureIndex + 1
                    End If
                    MainForm.pboxPan.Image = Images.imgKnobsPan.Images(Pan_PictureIndex)
                    CalculatePan(Pan_PictureIndex)
                    MainForm.pboxPan.Refresh()
                Case Varispeed_Selected
                    If Varispeed_PictureIndex < 40 Then
                        Varispeed_PictureIndex = Varispeed_PictureIndex + 1
                    End If
                    MainForm.pboxVarispeed.Image = Images.imgKnobsVarispeed.Images(Varispeed_PictureIndex)
                    CalculateVarispeed(Varispeed_PictureIndex)
                    MainForm.pboxVarispeed.Refresh()
            End Select

        ElseIf e.Delta < -1 Then
            ' Mirror of the branch above, stepping down and stopping at frame 0.
            Select Case True
                Case FaderKnob_Selected
                    If My.Computer.Keyboard.ShiftKeyDown = True Then
                        Inc_Dec_Volume(SelectedChannel, False, 0.1)
                    Else
                        Inc_Dec_Volume(SelectedChannel, False, 1)
                    End If

                    Call SfGridWrite.Copy_Setting_To_Range("Volume", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
                Case EQHighGain_Selected
                    If EQHighGain_PictureIndex > 0 Then
                        EQHighGain_PictureIndex = EQHighGain_PictureIndex - 1
                    End If
                    MainForm.pboxEQHighGain.Image = Images.imgKnobsEQGain.Images(EQHighGain_PictureIndex)
                    CalculateEQHighGain(EQHighGain_PictureIndex)
                    MainForm.pboxEQHighGain.Refresh()
                Case EQHiMidGain_Selected
                    If EQHiMidGain_PictureIndex > 0 Then
                        EQHiMidGain_PictureIndex = EQHiMidGain_PictureIndex - 1
                    End If
                    MainForm.pboxEQHiMidGain.Image = Images.imgKnobsEQGain.Images(EQHiMidGain_PictureIndex)
                    CalculateEQHiMidGain(EQHiMidGain_PictureIndex)
                    MainForm.pboxEQHiMidGain.Refresh()
                Case EQLoMidGain_Selected
                    If EQLoMidGain_PictureIndex > 0 Then
                        EQLoMidGain_PictureIndex = EQLoMidGain_PictureIndex - 1
                    End If
                    MainForm.pboxEQLoMidGain.Image = Images.imgKnobsEQGain.Images(EQLoMidGain_PictureIndex)
                    CalculateEQLoMidGain(EQLoMidGain_PictureIndex)
                    MainForm.pboxEQLoMidGain.Refresh()
                Case EQLowGain_Selected
                    If EQLowGain_PictureIndex > 0 Then
                        EQLowGain_PictureIndex = EQLowGain_PictureIndex - 1
                    End If
                    MainForm.pboxEQLowGain.Image = Images.imgKnobsEQGain.Images(EQLowGain_PictureIndex)
                    CalculateEQLowGain(EQLowGain_PictureIndex)
                    MainForm.pboxEQLowGain.Refresh()
                Case Pan_Selected
                    If Pan_PictureIndex > 0 Then
                        Pan_PictureIndex = Pan_PictureIndex - 1
                    End If
                    MainForm.pboxPan.Image = Images.imgKnobsPan.Images(Pan_PictureIndex)
                    CalculatePan(Pan_PictureIndex)
                    MainForm.pboxPan.Refresh()
                Case Varispeed_Selected
                    If Varispeed_PictureIndex > 0 Then
                        Varispeed_PictureIndex = Varispeed_PictureIndex - 1
                    End If
                    MainForm.pboxVarispeed.Image = Images.imgKnobsVarispeed.Images(Varispeed_PictureIndex)
                    CalculateVarispeed(Varispeed_PictureIndex)
                    MainForm.pboxVarispeed.Refresh()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Handles one drag step for the selected control, using the cursor Y positions held in the
    ''' module fields; it returns at once when Y has not changed since the previous step.
    ''' </summary>
    Public Sub Global_MouseMove()
        Dim mousepos As Point
        If MouseYPosition = MouseYPreviousPosition Then
            Exit Sub
        End If

        ' On a reversal (the last step went down and this one goes up, or the opposite), the start
        ' point moves to the current Y. The offset measured by the ...FromMouseMove functions then
        ' restarts from where the direction changed instead of from the press point.
        If MouseYDirection = True And MouseYPosition < MouseYPreviousPosition Then
            MouseYStartPosition = MouseYPosition
        End If
        If MouseYDirection = False And MouseYPosition > MouseYPreviousPosition Then
            MouseYStartPosition = MouseYPosition
        End If
        Select Case True
            Case FaderKnob_Selected
                Dim knob_top As Integer
                ' The knob's new Top is the pointer's Y within the fader group minus the grab
                ' offset, clamped to the limits. For example, a pointer at 150 with a grab offset
                ' of 10 puts Top at 140, while a pointer at 20 pins Top at 40.
                mousepos = MainForm.grpVolumeFader.PointToClient(Cursor.Position)
                knob_top = mousepos.Y - FaderKnobGrabPoint

                If knob_top >= FaderKnobUpperLimit And knob_top <= FaderKnobLowerLimit Then
                    MainForm.pboxFaderKnob.Top = knob_top
                Else
                    If knob_top < FaderKnobUpperLimit Then
                        MainForm.pboxFaderKnob.Top = FaderKnobUpperLimit
                    ElseIf knob_top > FaderKnobLowerLimit Then
                        MainForm.pboxFaderKnob.Top = FaderKnobLowerLimit
                    End If
                End If
                ' Converts Top to a position counted up from the bottom: Top 265 gives 0, Top 77
                ' gives 188 / 1.88 = 100, and Top 40 gives 120.
                FaderKnobPosition = CInt((FaderKnobLowerLimit - MainForm.pboxFaderKnob.Top) / FaderKnobScaling)
                CalculateFaderVolume(FaderKnobPosition)

            Case EQHighGain_Selected
                ' Each knob's new frame comes from its ...FromMouseMove function, which also
                ' updates MouseYDirection for the next step. The frame is stored back in the field
                ' so later wheel and drag steps continue from it. Unlike the wheel path, no
                ' explicit Refresh is called here.
                EQHighGain_PictureIndex = CalculateEQGainPictureIndexFromMouseMove(EQHighGain_PictureIndex)
                MainForm.pboxEQHighGain.Image = Images.imgKnobsEQGain.Images(EQHighGain_PictureIndex)
                CalculateEQHighGain(EQHighGain_PictureIndex)
            Case EQHiMidGain_Selected
                EQHiMidGain_PictureIndex = CalculateEQGainPictureIndexFromMouseMove(EQHiMidGain_PictureIndex)
                MainForm.pboxEQHiMidGain.Image = Images.imgKnobsEQGain.Images(EQHiMidGain_PictureIndex)
                CalculateEQHiMidGain(EQHiMidGain_PictureIndex)
            Case EQLoMidGain_Selected
                EQLoMidGain_PictureIndex = CalculateEQGainPictureIndexFromMouseMove(EQLoMidGain_PictureIndex)
                MainForm.pboxEQLoMidGain.Image = Images.imgKnobsEQGain.Images(EQLoMidGain_PictureIndex)
                CalculateEQLoMidGain(EQLoMidGain_PictureIndex)
            Case EQLowGain_Selected
                EQLowGain_PictureIndex = CalculateEQGainPictureIndexFromMouseMove(EQLowGain_PictureIndex)
                MainForm.pboxEQLowGain.Image = Images.imgKnobsEQGain.Images(EQLowGain_PictureIndex)
                CalculateEQLowGain(EQLowGain_PictureIndex)
            Case Pan_Selected
                Pan_PictureIndex = CalculatePanPictureIndexFromMouseMove(Pan_PictureIndex)
                MainForm.pboxPan.Image = Images.imgKnobsPan.Images(Pan_PictureIndex)
                CalculatePan(Pan_PictureIndex)
            Case Varispeed_Selected
                Varispeed_PictureIndex = CalculateVarispeedPictureIndexFromMouseMove(Varispeed_PictureIndex)
                MainForm.pboxVarispeed.Image = Images.imgKnobsVarispeed.Images(Varispeed_PictureIndex)
                CalculateVarispeed(Varispeed_PictureIndex)
        End Select
    End Sub
    ''' <summary>
    ''' Only the left button starts a drag: it records the cursor's screen Y as the drag start and
    ''' the offset within the pressed control, then enables MousePosTimer.
    ''' </summary>
    Public Sub MouseButtonPressedOverKnob(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MouseYStartPosition = Cursor.Position.Y
            FaderKnobGrabPoint = e.Y
            MainForm.MousePosTimer.Enabled = True
        End If
    End Sub

    Public Sub MouseButtonReleasedOverKnob(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Stops MousePosTimer on release of any button, not just the left one.
        MainForm.MousePosTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the double-clicked control to its neutral value, which is 0 for volume, pan,
    ''' varispeed and each EQ gain. The sender must be a PictureBox, since it is assigned to one
    ''' without a check. Each case writes Preset_TempBuffer first, because the Set...Knob call that
    ''' follows reads the control's position back from that buffer.
    ''' </summary>
    Public Sub MouseButtonDoubleClickedOverKnob(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pb As PictureBox = sender
        Select Case pb.Name
            Case "pboxFaderKnob"
                Preset_TempBuffer.Volume(SelectedChannel) = 0
                SetVolume(SelectedChannel, 0)
                SfGridWrite.Set_Volume(SelectedChannel, 0)

                Call SfGridWrite.Copy_Setting_To_Range("Volume", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)

                SetVolumeKnob(SelectedChannel)
            Case "pboxPan"
                Preset_TempBuffer.Pan(SelectedChannel) = 0
                SetPan(SelectedChannel, 0)
                SfGridWrite.Set_Pan(SelectedChannel, 0)

                Call SfGridWrite.Copy_Setting_To_Range("Pan", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)

                SetPanKnob(SelectedChannel)
                ' "C" is the same label CalculatePan gives for the centre frame 50.
                MainForm.stbStatus.Text = "Pan: C"
            Case "pboxVarispeed"
                Preset_TempBuffer.Varispeed(SelectedChannel) = 0
                SetVarispeed(SelectedChannel, 0)
                SfGridWrite.Set_VariSpeed(SelectedChannel, 0)

                Call SfGridWrite.Copy_Setting_To_Range("Varispeed", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
                SetVarispeedKnob(SelectedChannel)
                MainForm.stbStatus.Text = "Varispeed: " & "0"
            ' The EQ gain cases update only the buffer, the gain setter, the knob image and the
            ' status text; they write nothing to SfGridWrite.
            Case "pboxEQHighGain"
                Preset_TempBuffer.EQHighGain(SelectedChannel) = 0
                SetEQHighGain(SelectedChannel, 0)
                SetEQHighGainKnob(SelectedChannel)
                MainForm.stbStatus.Text = "EQ High Gain: " & "0dB"
            Case "pboxEQHiMidGain"
                Preset_TempBuffer.EQHiMidGain(SelectedChannel) = 0
                SetEQHiMidGain(SelectedChannel, 0)
                SetEQHiMidGainKnob(SelectedChannel)
                MainForm.stbStatus.Text = "EQ Hi-Mid Gain: " & "0dB"
            Case "pboxEQLoMidGain"
                Preset_TempBuffer.EQLoMidGain(SelectedChannel) = 0
                SetEQLoMidGain(SelectedChannel, 0)
                SetEQLoMidGainKnob(SelectedChannel)
                MainForm.stbStatus.Text = "EQ Lo-Mid Gain: " & "0dB"
            Case "pboxEQLowGain"
                Preset_TempBuffer.EQLowGain(SelectedChannel) = 0
                SetEQLowGain(SelectedChannel, 0)
                SetEQLowGainKnob(SelectedChannel)
                MainForm.stbStatus.Text = "EQ Low Gain: " & "0dB"
        End Select
    End Sub
    ''' <summary>
    ''' Maps a fader position to a volume in two parts: up to 100 it goes through ConvertLinearToDB,
    ''' and above 100 each two positions add 1 dB. The result goes to SetVolume, SfGridWrite and the
    ''' level label, and is then copied across the grid's edit selection.
    ''' </summary>
    Public Sub CalculateFaderVolume(ByVal faderknob_position As Integer)
        Dim volume As Single = 0
        If faderknob_position <= 100 Then
            volume = ConvertLinearToDB(faderknob_position)
            SetVolume(SelectedChannel, volume)
            SfGridWrite.Set_Volume(SelectedChannel, volume)
            ' A converted value of exactly -100 is labelled "inf." instead of a number.
            If volume = -100 Then
                MainForm.lblOptionsLevel.Text = "inf."
            Else
                MainForm.lblOptionsLevel.Text = CStr(volume) & "dB"

            End If
        Else
            ' The division can give half decibels: position 101 gives 0.5 dB, 110 gives 5 dB, and
            ' the top position 120 gives 10 dB.
            volume = (faderknob_position - 100) / 2

            SetVolume(SelectedChannel, volume)
            SfGridWrite.Set_Volume(SelectedChannel, volume)
            MainForm.lblOptionsLevel.Text = CStr(volume) & "dB"
        End If

        SfGridWrite.Copy_Setting_To_Range("Volume", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
    End Sub
    ''' <summary>
    ''' Turns a pan frame (0 to 100, centre 50) into a signed pan value and a label: frame 30 gives
    ''' -20 and "L20", frame 72 gives 22 and "R22". The case is chosen on picture_index, but the
    ''' value is worked out from Pan_PictureIndex; the callers in this module pass that same field,
    ''' so the two agree. An index outside 0 to 100 matches no case and leaves value 0 with label
    ''' "C".
    ''' </summary>
    Public Sub CalculatePan(ByVal picture_index As Integer)
        Dim value As Integer
        Dim level As String = "C"
        Try
            Select Case picture_index
                Case 0 To 49
                    value = -(50 - Pan_PictureIndex)
                    level = "L" & (50 - Pan_PictureIndex)
                Case 50
                    value = 0
                    level = "C"
                Case 51 To 100
                    value = Pan_PictureIndex - 50
                    level = "R" & CStr(value)
            End Select
        Catch
            value = 0
        End Try

        SetPan(SelectedChannel, value)
        SfGridWrite.Set_Pan(SelectedChannel, value)
        Call SfGridWrite.Copy_Setting_To_Range("Pan", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
        MainForm.stbStatus.Text = "Pan: " & level
    End Sub
    ''' <summary>
    ''' Same scheme for varispeed, with frame 20 as centre: frame 5 gives -15 and label "-15", and
    ''' frame 33 gives 13 and "+13". The label starts as "C", but every matched case replaces it.
    ''' </summary>
    Public Sub CalculateVarispeed(ByVal picture_index As Integer)
        Dim value As Integer
        Dim level As String = "C"
        Try
            Select Case picture_index
                Case 0 To 19
                    value = -(20 - Varispeed_PictureIndex)
                    level = "-" & (20 - Varispeed_PictureIndex)
                Case 20
                    value = 0
                    level = "0"
                Case 21 To 40
                    value = Varispeed_PictureIndex - 20
                    level = "+" & CStr(value)
            End Select
        Catch
            value = 0
        End Try

        SetVarispeed(SelectedChannel, value)
        SfGridWrite.Set_VariSpeed(SelectedChannel, value)

        Call SfGridWrite.Copy_Setting_To_Range("Varispeed", Teatro.SelectedChannel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
        MainForm.stbStatus.Text = "Varispeed: " & level
    End Sub
    ''' <summary>
    ''' Maps an EQ gain frame from 0 to 30 to -15..+15 dB around frame 15; for example, frame 9
    ''' gives -6 and frame 27 gives +12. As with pan, the value is read from the band's own
    ''' PictureIndex field, which is what the callers pass in. Only the gain setter and the status
    ''' text are updated, not the grid.
    ''' </summary>
    Public Sub CalculateEQHighGain(ByVal picture_index As Integer)
        Dim value As Single
        Try
            Select Case picture_index
                Case 0 To 14
                    value = -(15 - EQHighGain_PictureIndex)
                Case 15
                    value = 0
                Case 16 To 30
                    value = EQHighGain_PictureIndex - 15
            End Select
        Catch
            value = 0
        End Try

        SetEQHighGain(SelectedChannel, value)
        MainForm.stbStatus.Text = "EQ High Gain: " & Int(value) & "dB"
    End Sub
    ''' <summary>
    ''' Same mapping as CalculateEQHighGain, using the hi-mid band's field and setter.
    ''' </summary>
    Public Sub CalculateEQHiMidGain(ByVal picture_index As Integer)
        Dim value As Single
        Try
            Select Case picture_index
                Case 0 To 14
                    value = -(15 - EQHiMidGain_PictureIndex)
                Case 15
                    value = 0
                Case 16 To 30
                    value = EQHiMidGain_PictureIndex - 15
            End Select
        Catch
            value = 0
        End Try

        SetEQHiMidGain(SelectedChannel, value)
        MainForm.stbStatus.Text = "EQ Hi-Mid Gain: " & Int(value) & "dB"
    End Sub
    ''' <summary>
    ''' Same mapping as CalculateEQHighGain, using the lo-mid band's field and setter.
    ''' </summary>
    Public Sub CalculateEQLoMidGain(ByVal picture_index As Integer)
        Dim value As Single
        Try
            Select Case picture_index
                Case 0 To 14
                    value = -(15 - EQLoMidGain_PictureIndex)
                Case 15
                    value = 0
                Case 16 To 30
                    value = EQLoMidGain_PictureIndex - 15
            End Select
        Catch
            value = 0
        End Try

        SetEQLoMidGain(SelectedChannel, value)
        MainForm.stbStatus.Text = "EQ Lo-Mid Gain: " & Int(value) & "dB"
    End Sub
    ''' <summary>
    ''' Same mapping as CalculateEQHighGain, using the low band's field and setter.
    ''' </summary>
    Public Sub CalculateEQLowGain(ByVal picture_index As Integer)
        Dim value As Single
        Try
            Select Case picture_index
                Case 0 To 14
                    value = -(15 - EQLowGain_PictureIndex)
                Case 15
                    value = 0
                Case 16 To 30
                    value = EQLowGain_PictureIndex - 15
            End Select
        Catch
            value = 0
        End Try

        SetEQLowGain(SelectedChannel, value)
        MainForm.stbStatus.Text = "EQ Low Gain: " & Int(value) & "dB"
    End Sub
    ''' <summary>
    ''' The functions below share this form and differ only in sensitivity and clamp range. Moving
    ''' down lowers the index and moving up raises it, by the distance from MouseYStartPosition
    ''' divided by the sensitivity; the implicit conversion back to Integer rounds, with halves
    ''' going to even. Because the distance is measured from the start point rather than the
    ''' previous step, each further step in one direction moves the index by a growing amount. With
    ''' sensitivity 10 and a start of 200, a step to Y 215 subtracts 1.5 and a step to 230 subtracts
    ''' a further 3. If the arithmetic throws, the assignment is skipped and the incoming index
    ''' comes back. This version clamps to 0..99.
    ''' </summary>
    Public Function CalculateEQFreqPictureIndexFromMouseMove(ByVal PictureIndex As Integer) As Integer 'Mouse Movement Sensitivity
        ' Fix position at start moving in opposite direction
        Dim sensitivity As Integer = 10
        Try
            If MouseYPosition > MouseYPreviousPosition Then
                MouseYDirection = True
                PictureIndex = PictureIndex - ((MouseYPosition - MouseYStartPosition) / sensitivity)
            Else
                MouseYDirection = False
                PictureIndex = PictureIndex + ((MouseYStartPosition - MouseYPosition) / sensitivity)
            End If
            If PictureIndex > 99 Then
                PictureIndex = 99
            ElseIf PictureIndex < 0 Then
                PictureIndex = 0
            End If
            Return PictureIndex
        Catch
            Return PictureIndex
        End Try
    End Function
    Public Function CalculateEQGainPictureIndexFromMouseMove(ByVal PictureIndex As Integer) As Integer 'Mouse Movement Sensitivity
        ' Fix position at start moving in opposite direction
        Dim sensitivity As Integer = 25
        Try
            If MouseYPosition > MouseYPreviousPosition Then
                MouseYDirection = True
                ' Rounding applies to the whole expression: with index 15 and a drop of 37 pixels
                ' from the start, 15 - 37/25 = 13.52, which rounds to 14.
                PictureIndex = PictureIndex - ((MouseYPosition - MouseYStartPosition) / sensitivity)
            Else
                MouseYDirection = False
                PictureIndex = PictureIndex + ((MouseYStartPosition - MouseYPosition) / sensitivity)
            End If
            ' Clamps to the 31 EQ gain frames.
            If PictureIndex > 30 Then
                PictureIndex = 30
            ElseIf PictureIndex < 0 Then
                PictureIndex = 0
            End If

            Return PictureIndex
        Catch
            Return PictureIndex
        End Try
    End Function
    ''' <summary>
    ''' Same form for the bandwidth frames, with sensitivity 25 and clamping to 0..49.
    ''' </summary>
    Public Function CalculateEQBandwidthPictureIndexFromMouseMove(ByVal PictureIndex As Integer) As Integer 'Mouse Movement Sensitivity
        ' Fix position at start moving in opposite direction
        Dim sensitivity As Integer = 25
        Try
            If MouseYPosition > MouseYPreviousPosition Then
                MouseYDirection = True
                PictureIndex = PictureIndex - ((MouseYPosition - MouseYStartPosition) / sensitivity)
            Else
                MouseYDirection = False
                PictureIndex = PictureIndex + ((MouseYStartPosition - MouseYPosition) / sensitivity)
            End If
            If PictureIndex > 49 Then
                PictureIndex = 49
            ElseIf PictureIndex < 0 Then
                PictureIndex = 0
            End If
            Return PictureIndex
        Catch
            Return PictureIndex
        End Try
    End Function
    ''' <summary>
    ''' Pan version, with sensitivity 10 and clamping to 0..100.
    ''' </summary>
    Public Function CalculatePanPictureIndexFromMouseMove(ByVal PictureIndex As Integer) As Integer 'Mouse Movement Sensitivity
        ' Fix position at start moving in opposite direction
        Dim sensitivity As Integer = 10
        Try
            If MouseYPosition > MouseYPreviousPosition Then
                MouseYDirection = True
                PictureIndex = PictureIndex - ((MouseYPosition - MouseYStartPosition) / sensitivity)
            Else
                MouseYDirection = False
                PictureIndex = PictureIndex + ((MouseYStartPosition - MouseYPosition) / sensitivity)
            End If
            If PictureIndex > 100 Then
                PictureIndex = 100
            ElseIf PictureIndex < 0 Then
                PictureIndex = 0
            End If

            Return PictureIndex
        Catch
            Return PictureIndex
        End Try
    End Function
    ''' <summary>
    ''' Varispeed version, with sensitivity 20 and clamping to 0..40.
    ''' </summary>
    Public Function CalculateVarispeedPictureIndexFromMouseMove(ByVal PictureIndex As Integer) As Integer 'Mouse Movement Sensitivity
        ' Fix position at start moving in opposite direction
        Dim sensitivity As Integer = 20
        Try
            If MouseYPosition > MouseYPreviousPosition Then
                MouseYDirection = True
                PictureIndex = PictureIndex - ((MouseYPosition - MouseYStartPosition) / sensitivity)
            Else
                MouseYDirection = False
                PictureIndex = PictureIndex + ((MouseYStartPosition - MouseYPosition) / sensitivity)
            End If
            If PictureIndex > 40 Then
                PictureIndex = 40
            ElseIf PictureIndex < 0 Then
                PictureIndex = 0
            End If
            Return PictureIndex
        Catch
            Return PictureIndex
        End Try
    End Function
    ''' <summary>
    ''' Inverse of CalculateFaderVolume, giving a Top for a stored volume. At or below 0 dB, the
    ''' linear level (rounded, since VolumeLevel is an Integer) times 1.88 is measured up from the
    ''' bottom limit. Above 0 dB, it starts at the Top for 0 dB and rises 2 * 1.88 pixels per dB, so
    ''' +5 dB sits 18.8 pixels above the 0 dB point. The result is not clamped here; SetVolumeKnob
    ''' does that.
    ''' </summary>
    Public Function CalculateVolumeKnobPosition(ByVal Volume As Single) As Integer
        Dim VolumeLevel As Integer = 0
        Dim Remainder0DB As Integer = 0
        Dim FaderPosition As Integer = FaderKnobLowerLimit
        Select Case Volume
            Case Is <= 0
                VolumeLevel = ConvertDBToLinear(Volume)
                FaderPosition = FaderKnobLowerLimit - (VolumeLevel * FaderKnobScaling)
            Case Is > 0
                Remainder0DB = FaderKnobLowerLimit - (ConvertDBToLinear(0) * FaderKnobScaling)
                FaderPosition = Remainder0DB - (Volume * 2 * FaderKnobScaling)
        End Select
        Return FaderPosition
    End Function
    ''' <summary>
    ''' Pan values map one-to-one to frames around 50 and are clamped: -20 gives 30 and 70 gives
    ''' 100. CInt rounds halves to even, so 2.5 gives frame 52.
    ''' </summary>
    Public Function CalculatePanPictureIndex(ByVal Pan As Single) As Integer
        Dim RetVal As Integer
        RetVal = CInt(50 + Pan)
        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 100 Then
            Return 100
        Else
            Return RetVal
        End If
    End Function
    ''' <summary>
    ''' Same for varispeed around frame 20, clamped to 0..40: -7 gives 13 and 25 gives 40.
    ''' </summary>
    Public Function CalculateVarispeedPictureIndex(ByVal Varispeed As Single) As Integer
        Dim RetVal As Integer
        RetVal = CInt(20 + Varispeed)
        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 40 Then
            Return 40
        Else
            Return RetVal
        End If
    End Function

    ''' <summary>
    ''' Linear map from frequency to one of 100 frames: 4000 gives 0, 10000 gives 49.5 rounded to
    ''' 50, and 16000 gives 99. Values outside that span are clamped. If CInt throws, for example on
    ''' a value too large for an Integer, frame 49 is used.
    ''' </summary>
    Public Function CalculateEQHighPictureIndex(ByVal EQHighFrequency As Single) As Integer
        Dim RetVal As Integer
        Try
            RetVal = CInt(0.00825 * (EQHighFrequency - 4000))
        Catch
            RetVal = 49
        End Try

        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 99 Then
            Return 99
        Else
            Return RetVal
        End If
    End Function
    ''' <summary>
    ''' Same form, with 500 at frame 0 and 4000 at frame 99; 2250 gives 49.5, which rounds to 50.
    ''' </summary>
    Public Function CalculateEQMidPictureIndex(ByVal EQMidFrequency As Single) As Integer
        Dim RetVal As Integer
        Try
            RetVal = CInt(0.028285714285714286 * (EQMidFrequency - 500))
        Catch
            RetVal = 49
        End Try

        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 99 Then
            Return 99
        Else
            Return RetVal
        End If
    End Function
    ''' <summary>
    ''' Same form, with 60 at frame 0 and 500 at frame 99; 280 gives 49.5, which rounds to 50.
    ''' </summary>
    Public Function CalculateEQLowPictureIndex(ByVal EQLowFrequency As Single) As Integer
        Dim RetVal As Integer
        Try
            RetVal = CInt(0.225 * (EQLowFrequency - 60))
        Catch
            RetVal = 49
        End Try

        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 99 Then
            Return 99
        Else
            Return RetVal
        End If
    End Function
    ''' <summary>
    ''' Converts a gain in dB to a frame around 15, clamped to 0..30: -6 gives 9 and +20 gives 30.
    ''' </summary>
    Public Function CalculateEQGainPictureIndex(ByVal EQGain As Single) As Integer
        Dim RetVal As Integer
        RetVal = CInt(15 + EQGain)
        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 30 Then
            Return 30
        Else
            Return RetVal
        End If
    End Function
    ''' <summary>
    ''' Bandwidth times 5 minus 1, clamped to 0..49: 0.2 gives 0, 2 gives 9 and 10 gives 49. A
    ''' conversion failure falls back to 49.
    ''' </summary>
    Public Function CalculateEQBandwidthPictureIndex(ByVal EQBandwidth As Single) As Integer
        Dim RetVal As Integer

        Try
            RetVal = CInt(EQBandwidth * 5 - 1)
        Catch
            RetVal = 49
        End Try

        If RetVal < 0 Then
            Return 0
        ElseIf RetVal > 49 Then
            Return 49
        Else
            Return RetVal
        End If
    End Function

    ''' <summary>
    ''' Puts each knob on its centre frame, the same indexes its picture-index field starts with;
    ''' the fader position is not touched.
    ''' </summary>
    Public Sub InitializeKnobGraphics()
        SystemMessages.AddSystemMessage("Initializing Knob Graphics...", "System")

        MainForm.pboxEQHighGain.Image = Images.imgKnobsEQGain.Images(15)
        MainForm.pboxEQHiMidGain.Image = Images.imgKnobsEQGain.Images(15)
        MainForm.pboxEQLoMidGain.Image = Images.imgKnobsEQGain.Images(15)
        MainForm.pboxEQLowGain.Image = Images.imgKnobsEQGain.Images(15)

        MainForm.pboxPan.Image = Images.imgKnobsPan.Images(50)
        MainForm.pboxVarispeed.Image = Images.imgKnobsVarispeed.Images(20)
    End Sub
    ''' <summary>
    ''' Redraws the fader from the stored volume, but only when the channel is the selected one and
    ''' is not 0. The computed Top is clamped to 40..265, so a stored volume beyond the fader's
    ''' travel shows at the end stop while the label still shows the stored number. Volumes at or
    ''' below -100 read "inf.".
    ''' </summary>
    Public Sub SetVolumeKnob(ByVal channel As Short)
        Dim picturePosition As Integer = FaderKnobLowerLimit
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateVolumeKnobPosition(Preset_TempBuffer.Volume(channel))
        If picturePosition < FaderKnobUpperLimit Then picturePosition = FaderKnobUpperLimit
        If picturePosition > FaderKnobLowerLimit Then picturePosition = FaderKnobLowerLimit

        MainForm.pboxFaderKnob.Top = picturePosition

        If Preset_TempBuffer.Volume(channel) <= -100 Then
            MainForm.lblOptionsLevel.Text = "inf."
        Else
            MainForm.lblOptionsLevel.Text = CStr(Preset_TempBuffer.Volume(channel)) & "dB"
        End If


    End Sub
    ''' <summary>
    ''' Sets the pan frame from Preset_TempBuffer and stores it in Pan_PictureIndex, so the next
    ''' wheel or drag step starts from the frame shown. It uses the same channel guard as
    ''' SetVolumeKnob.
    ''' </summary>
    Public Sub SetPanKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 50
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculatePanPictureIndex(Preset_TempBuffer.Pan(channel))
        Pan_PictureIndex = picturePosition
        MainForm.pboxPan.Image = Images.imgKnobsPan.Images(picturePosition)
    End Sub
    ''' <summary>
    ''' Varispeed counterpart of SetPanKnob, with frame 20 as the default.
    ''' </summary>
    Public Sub SetVarispeedKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 20
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateVarispeedPictureIndex(Preset_TempBuffer.Varispeed(channel))
        Varispeed_PictureIndex = picturePosition
        MainForm.pboxVarispeed.Image = Images.imgKnobsVarispeed.Images(picturePosition)
    End Sub


    ''' <summary>
    ''' EQ gain counterparts follow, one per band; each stores its frame in that band's PictureIndex
    ''' field.
    ''' </summary>
    Public Sub SetEQHighGainKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 15
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateEQGainPictureIndex(Preset_TempBuffer.EQHighGain(channel))
        EQHighGain_PictureIndex = picturePosition
        MainForm.pboxEQHighGain.Image = Images.imgKnobsEQGain.Images(picturePosition)
    End Sub
    Public Sub SetEQHiMidGainKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 15
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateEQGainPictureIndex(Preset_TempBuffer.EQHiMidGain(channel))
        EQHiMidGain_PictureIndex = picturePosition
        MainForm.pboxEQHiMidGain.Image = Images.imgKnobsEQGain.Images(picturePosition)
    End Sub
    Public Sub SetEQLoMidGainKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 15
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateEQGainPictureIndex(Preset_TempBuffer.EQLoMidGain(channel))
        EQLoMidGain_PictureIndex = picturePosition
        MainForm.pboxEQLoMidGain.Image = Images.imgKnobsEQGain.Images(picturePosition)
    End Sub
    Public Sub SetEQLowGainKnob(ByVal channel As Short)
        Dim picturePosition As Integer = 15
        If channel <> SelectedChannel Or channel = 0 Then Exit Sub
        picturePosition = CalculateEQGainPictureIndex(Preset_TempBuffer.EQLowGain(channel))
        EQLowGain_PictureIndex = picturePosition
        MainForm.pboxEQLowGain.Image = Images.imgKnobsEQGain.Images(picturePosition)
    End Sub

End Module
