' Keeps the channel grid's look in step with user choices. SetEndIndicatorColor stores the
' end-marker color, applies it to a grid style, and rebuilds a two-tone button bitmap that is then
' shared by a grid style and a menu item. The three Create…IndicatorButtonGraphic routines draw
' the same image layout, and each uses CalculateDarkerColor for its lower half.
' ResetIndicatorButtonColors asks for confirmation before restoring the default colors. Two more
' routines derive a red, underlined style from the Sound column style and set each grid column's
' visibility from its menu check state.
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid

Partial Module Grid

    'In the Cell Styles of the column the Channel End-Marker will be shown.

    Public Sub SetEndIndicatorColor(iColor As System.Drawing.Color)

        ' The color is kept in the module field so later code can reuse it, and the grid style is
        ' updated at once so cells with that style change color.
        ChannelEndIndicatorColor = iColor
        ChannelNumberEndStyle.BackColor = ChannelEndIndicatorColor

        ' The bitmap must be rebuilt before the next two lines read Images.picEndIndicator.Image,
        ' or they would pick up the image drawn for the previous color.
        CreateEndIndicatorButtonGraphic(ChannelEndIndicatorColor)
        ButtonRedStyle.BackgroundImage = Images.picEndIndicator.Image
        MainForm.mnuGridEndStatusColor.Image = Images.picEndIndicator.Image


    End Sub

    ''' <summary>
    ''' Draws a 38x22 bitmap: a white background, a gray outline, and a color bar split into a
    ''' lighter upper half and a darker lower half. A new Graphics object is opened and disposed for
    ''' each drawing step.
    ''' </summary>
    Public Sub CreatePlayIndicatorButtonGraphic(bgColor As System.Drawing.Color)

        'Set up a new image (bitmap) to be assigned to picPlayIndicator
        Images.picPlayIndicator.Image = New System.Drawing.Bitmap(38, 22)
        'Clear the background
        Using g As Graphics = Graphics.FromImage(Images.picPlayIndicator.Image)
            ' Clearing to white leaves the right-most column and bottom row outside the outline
            ' white, along with a one-pixel gap inside it.
            g.Clear(Color.White)
        End Using

        'Draw Rectangle with DimGray as the bottom border color
        Using g As Graphics = Graphics.FromImage(Images.picPlayIndicator.Image)
            Using p As New Pen(Color.DimGray)
                ' A width of 36 and a height of 20 with a one-pixel pen cover pixels 0 to 36
                ' across and 0 to 20 down, which leaves x=37 and y=21 of the 38x22 bitmap
                ' unpainted.
                g.DrawRectangle(p, 0, 0, 36 - 1 + 1, 20 - 1 + 1)
            End Using
        End Using
        'Fill the top part with the given color.
        Using g As Graphics = Graphics.FromImage(Images.picPlayIndicator.Image)
            Using p As New SolidBrush(bgColor)
                ' The upper band covers x 2 to 34 and y 2 to 9, which keeps a one-pixel white
                ' margin inside the border at x=1 and y=1.
                g.FillRectangle(p, 2, 2, 33, 8)
            End Using
        End Using


        'Fill the bottom part, a bit darker than the original color
        Using g As Graphics = Graphics.FromImage(Images.picPlayIndicator.Image)
            Using p As New SolidBrush(CalculateDarkerColor(bgColor))
                ' The lower band starts at y=10, directly under the upper band's last row at y=9,
                ' and ends at y=18, so a white row at y=19 sits above the border at y=20.
                g.FillRectangle(p, 2, 10, 33, 9)
            End Using
        End Using


        'Display the results.
        Images.picPlayIndicator.Invalidate()
    End Sub
    ''' <summary>
    ''' Same layout and steps as the play indicator, drawn into picPauseIndicator instead.
    ''' </summary>
    Public Sub CreatePauseIndicatorButtonGraphic(bgColor As System.Drawing.Color)

        'Set up a new image (bitmap) to be assigned to picPauseIndicator
        Images.picPauseIndicator.Image = New System.Drawing.Bitmap(38, 22)
        'Clear the background
        Using g As Graphics = Graphics.FromImage(Images.picPauseIndicator.Image)
            g.Clear(Color.White)
        End Using

        'Draw Rectangle with DimGray as the bottom border color
        Using g As Graphics = Graphics.FromImage(Images.picPauseIndicator.Image)
            Using p As New Pen(Color.DimGray)
                g.DrawRectangle(p, 0, 0, 36 - 1 + 1, 20 - 1 + 1)
            End Using
        End Using
        'Fill the top part with the given color.
        Using g As Graphics = Graphics.FromImage(Images.picPauseIndicator.Image)
            Using p As New SolidBrush(bgColor)
                g.FillRectangle(p, 2, 2, 33, 8)
            End Using
        End Using


        'Fill the bottom part, a bit darker than the original color
        Using g As Graphics = Graphics.FromImage(Images.picPauseIndicator.Image)
            Using p As New SolidBrush(CalculateDarkerColor(bgColor))
                g.FillRectangle(p, 2, 10, 33, 9)
            End Using
        End Using


        'Display the results.
        Images.picPauseIndicator.Invalidate()
    End Sub
    ''' <summary>
    ''' Same layout and steps as the play indicator, drawn into picEndIndicator, and called from
    ''' SetEndIndicatorColor.
    ''' </summary>
    Public Sub CreateEndIndicatorButtonGraphic(bgColor As System.Drawing.Color)
        'Set up a new image (bitmap) to be assigned to picEndIndicator
        Images.picEndIndicator.Image = New Bitmap(38, 22)
        'Clear the background
        Using g As Graphics = Graphics.FromImage(Images.picEndIndicator.Image)
            g.Clear(Color.White)
        End Using

        'Draw Rectangle with DimGray as the bottom border color
        Using g As Graphics = Graphics.FromImage(Images.picEndIndicator.Image)
            Using p As New Pen(Color.DimGray)
                g.DrawRectangle(p, 0, 0, 36 - 1 + 1, 20 - 1 + 1)
            End Using
        End Using
        'Fill the top part with the given color.
        Using g As Graphics = Graphics.FromImage(Images.picEndIndicator.Image)
            Using p As New SolidBrush(bgColor)
                g.FillRectangle(p, 2, 2, 33, 8)
            End Using
        End Using


        'Fill the bottom part, a bit darker than the original color
        Using g As Graphics = Graphics.FromImage(Images.picEndIndicator.Image)
            Using p As New SolidBrush(CalculateDarkerColor(bgColor))
                g.FillRectangle(p, 2, 10, 33, 9)
            End Using
        End Using


        'Display the results.
        Images.picEndIndicator.Invalidate()
    End Sub
    ''' <summary>
    ''' Scales red, green and blue by 0.9 each; the Double results are converted back to Integer
    ''' with round-half-to-even, so Red (255,0,0) becomes (230,0,0) because 229.5 rounds to 230. The
    ''' three-argument FromArgb makes the result fully opaque, whatever the input's alpha.
    ''' </summary>
    Public Function CalculateDarkerColor(cColor As System.Drawing.Color) As Color

        Dim resultColor As Color

        ' If any step below raises an error, control jumps to the label and the caller gets back
        ' the color it passed in.
        On Error GoTo VERARBEITUNGSFEHLER

        resultColor = cColor

        'Calculate a darker color
        Return Color.FromArgb(resultColor.R * 0.9, resultColor.G * 0.9, resultColor.B * 0.9)

        Exit Function

' Reached only through the error handler; resultColor already holds the input color at this point.
VERARBEITUNGSFEHLER:

        Return resultColor

    End Function

    ''' <summary>
    ''' Asks for confirmation and then passes each default color through the matching
    ''' Set…IndicatorColor routine, so styles and bitmaps are rebuilt in the same way as when a user
    ''' picks a color.
    ''' </summary>
    Public Sub ResetIndicatorButtonColors()

        'This resets the Play, Pause and End indicator colors to their original values.

        Dim messageBoxAnswer As DialogResult
        Dim messageAttributes As MessageBoxDefaultButton

        ' Button2 is Cancel in an OK/Cancel box, so pressing Enter right away leaves the colors
        ' unchanged.
        messageAttributes = MessageBoxDefaultButton.Button2
        messageBoxAnswer = DialogResult.Cancel

        ' Only the exact lower-case value "english" selects English text; any other UILanguage
        ' value shows the German text.
        If UILanguage = "english" Then
            messageBoxAnswer = MessageBox.Show("This will reset the Play-Button status colors to:" & vbNewLine & "Play = Green, Pause = Orange, End = Red", "Play-Button Colors", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, messageAttributes)
        Else
            messageBoxAnswer = MessageBox.Show("Die Play-Button Statusfarben werden auf folgende Werte zurück gesetzt: Play = Grün, Pause = Orange, Ende = Rot", "Play-Button Farben", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, messageAttributes)
        End If
        ' Closing the box with Escape or the close button also returns Cancel, so only OK applies
        ' the reset.
        If messageBoxAnswer <> DialogResult.Cancel Then


            SetPlayIndicatorColor(Color.MediumAquamarine)
            SetPauseIndicatorColor(Color.Orange)
            SetEndIndicatorColor(Color.Red)

        End If

    End Sub

    ''' <summary>
    ''' ColumnStyle_Sound must already be set up, because its font, back color and border color are
    ''' copied here; only the underline and the red text differ from it.
    ''' </summary>
    Public Sub SetColumnStyle_SoundIsMissing()
        Dim tmpFont As Font
        tmpFont = CreateFont(ColumnStyle_Sound.Font.Name, ColumnStyle_Sound.Font.Size, ColumnStyle_Sound.Font.Bold, True, False) 'Unterstrichen
        ' The new style is added to the grid's style collection under a fixed name, and the module
        ' field keeps a reference to it so cells can be given this style later.
        ColumnStyle_SoundIsMissing = ChannelGrid.Styles.Add("ColumnStyle_SoundIsMissing")
        ColumnStyle_SoundIsMissing.Font = tmpFont
        ColumnStyle_SoundIsMissing.ForeColor = Color.Red
        ColumnStyle_SoundIsMissing.BackColor = ColumnStyle_Sound.BackColor
        ColumnStyle_SoundIsMissing.Border.Color = ColumnStyle_Sound.Border.Color
    End Sub

    Public Sub ShowHideColumns()

        ' With Resume Next, a column name not found in the grid, or a missing menu item, skips
        ' only that one line; the remaining columns are still set and EndUpdate is still reached.
        On Error Resume Next
        With ChannelGrid
            ' Suspending redraw until EndUpdate makes the grid repaint once after all the
            ' visibility changes, rather than once per column.
            .BeginUpdate()
            ' Each column is looked up by its caption key and follows the Checked state of its
            ' menu item, so a checked item shows the column and an unchecked one hides it.
            .Cols("Key").Visible = MainForm.mnuColumnsKey.Checked
            .Cols("Info").Visible = MainForm.mnuColumnsInfo.Checked
            .Cols("Progress").Visible = MainForm.mnuColumnsProgress.Checked
            .Cols("Level").Visible = MainForm.mnuColumnsLevel.Checked
            .Cols("_Play").Visible = MainForm.mnuColumns_Play.Checked
            .Cols("_Pause").Visible = MainForm.mnuColumns_Pause.Checked
            .Cols("_Stop").Visible = MainForm.mnuColumns_Stop.Checked
            .Cols("_Rewind").Visible = MainForm.mnuColumns_Rewind.Checked
            .Cols("_Forward").Visible = MainForm.mnuColumns_Forward.Checked
            .Cols("_Previous").Visible = MainForm.mnuColumns_Previous.Checked
            .Cols("_Next").Visible = MainForm.mnuColumns_Next.Checked
            .Cols("Cue").Visible = MainForm.mnuColumnsCue.Checked
            .Cols("Preview").Visible = MainForm.mnuColumnsPreview.Checked
            .Cols("Sound").Visible = MainForm.mnuColumnsSound.Checked
            .Cols("Soundlist").Visible = MainForm.mnuColumnsSoundlist.Checked
            .Cols("File").Visible = MainForm.mnuColumnsFile.Checked
            .Cols("Time").Visible = MainForm.mnuColumnsTime.Checked
            .Cols("Countdown").Visible = MainForm.mnuColumnsCountdown.Checked
            .Cols("Length").Visible = MainForm.mnuColumnsLength.Checked
            .Cols("Restart").Visible = MainForm.mnuColumnsRestart.Checked
            .Cols("Loop").Visible = MainForm.mnuColumnsLoop.Checked
            .Cols("Pause").Visible = MainForm.mnuColumnsPause.Checked
            .Cols("Hold").Visible = MainForm.mnuColumnsHold.Checked
            .Cols("Jump").Visible = MainForm.mnuColumnsJump.Checked
            .Cols("Auto").Visible = MainForm.mnuColumnsAuto.Checked
            .Cols("Range Start").Visible = MainForm.mnuColumnsRangeStart.Checked
            .Cols("Range End").Visible = MainForm.mnuColumnsRangeEnd.Checked
            .Cols("Range").Visible = MainForm.mnuColumnsRange.Checked
            .Cols("Fade In").Visible = MainForm.mnuColumnsFadeIn.Checked
            .Cols("Fade Out").Visible = MainForm.mnuColumnsFadeOut.Checked
            .Cols("Fade In Curve").Visible = MainForm.mnuColumnsFadeInCurve.Checked
            .Cols("Fade Out Curve").Visible = MainForm.mnuColumnsFadeOutCurve.Checked
            .Cols("Fades").Visible = MainForm.mnuColumnsFades.Checked
            .Cols("Output").Visible = MainForm.mnuColumnsOutput.Checked
            .Cols("Surround").Visible = MainForm.mnuColumnsSurround.Checked
            .Cols("Volume").Visible = MainForm.mnuColumnsVolume.Checked
            .Cols("Pan").Visible = MainForm.mnuColumnsPan.Checked
            .Cols("Varispeed").Visible = MainForm.mnuColumnsVarispeed.Checked
            .Cols("Play Group").Visible = MainForm.mnuColumnsPlayGroup.Checked
            .Cols("Stop Group").Visible = MainForm.mnuColumnsStopGroup.Checked
            .Cols("Midi In").Visible = MainForm.mnuColumnsMidiIn.Checked
            .Cols("Midi In Channel").Visible = MainForm.mnuColumnsMidiInChannel.Checked
            .Cols("Midi Out").Visible = MainForm.mnuColumnsMidiOut.Checked
            .Cols("Midi Out Channel").Visible = MainForm.mnuColumnsMidiOutChannel.Checked
            .Cols("Midi").Visible = MainForm.mnuColumnsMidi.Checked
            .Cols("GPIO In").Visible = MainForm.mnuColumnsGPIOIn.Checked
            .Cols("GPIO Out").Visible = MainForm.mnuColumnsGPIOOut.Checked
            .Cols("GPIO").Visible = MainForm.mnuColumnsGPIO.Checked
            .Cols("MTC Start").Visible = MainForm.mnuColumnsMTCStart.Checked
            .Cols("MTC Stop").Visible = MainForm.mnuColumnsMTCStop.Checked
            .Cols("MTC").Visible = MainForm.mnuColumnsMTC.Checked

            ' This call must stay paired with BeginUpdate; without it the grid would stay frozen
            ' and never repaint.
            .EndUpdate()
        End With

    End Sub

End Module
