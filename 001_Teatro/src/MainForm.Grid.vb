' Keeps the channel grid's column visibility and status colours in step with the main form's menus
' and colour picker. HideColumn looks up a grid column by the Name it carries, unticks the
' matching menu item and hides the column. The Change…Dialog routines share the form's single
' ColorDialog1: each presets it to the colour in use, shows it, and passes the choice on only when
' the result is not Cancel. The play and pause setters store the colour in the module's field,
' recolour the channel-number style and rebuild the indicator graphic. They then copy that image
' onto the button style and the matching menu item.
Partial Module Grid


    ''' <summary>
    ''' Takes a column index, not a name. The column's Name property picks the branch, so the cases
    ''' below must match names exactly as stored, including case and spaces, e.g. "Range Start" or
    ''' "Midi In Channel".
    ''' </summary>
    Public Sub HideColumn(ByVal column As Integer)
        ' There is no Case Else, so a column whose name matches none of the listed ones stays
        ' visible and no menu item changes. Each branch unticks the menu item that toggles the
        ' column, so the menu keeps showing what is visible, then hides the column by name. For a
        ' column named "Fade In", mnuColumnsFadeIn becomes unchecked and Cols("Fade In") is
        ' hidden.
        Select Case ChannelGrid.Cols(column).Name
        Case "Key"
            MainForm.mnuColumnsKey.Checked = False
            ChannelGrid.Cols("Key").Visible = False

        Case "Info"
            MainForm.mnuColumnsInfo.Checked = False
            ChannelGrid.Cols("Info").Visible = False

        Case "Progress"
            MainForm.mnuColumnsProgress.Checked = False
            ChannelGrid.Cols("Progress").Visible = False


        Case "Level"
            MainForm.mnuColumnsLevel.Checked = False
            ChannelGrid.Cols("Level").Visible = False


        ' Names with a leading underscore are separate from their plain counterparts: "_Pause"
        ' here and "Pause" further down are different columns with different menu items.
        Case "_Play"
            MainForm.mnuColumns_Play.Checked = False
            ChannelGrid.Cols("_Play").Visible = False

        Case "_Pause"
            MainForm.mnuColumns_Pause.Checked = False
            ChannelGrid.Cols("_Pause").Visible = False

        Case "_Stop"
            MainForm.mnuColumns_Stop.Checked = False
            ChannelGrid.Cols("_Stop").Visible = False

        Case "_Rewind"
            MainForm.mnuColumns_Rewind.Checked = False
            ChannelGrid.Cols("_Rewind").Visible = False

        Case "_Forward"
            MainForm.mnuColumns_Forward.Checked = False
            ChannelGrid.Cols("_Forward").Visible = False


        Case "_Previous"
            MainForm.mnuColumns_Previous.Checked = False
            ChannelGrid.Cols("_Previous").Visible = False

        Case "_Next"
            MainForm.mnuColumns_Next.Checked = False
            ChannelGrid.Cols("_Next").Visible = False

        Case "Cue"
            MainForm.mnuColumnsCue.Checked = False
            ChannelGrid.Cols("Cue").Visible = False

        Case "Sound"
            MainForm.mnuColumnsSound.Checked = False
            ChannelGrid.Cols("Sound").Visible = False

        Case "Soundlist"
            MainForm.mnuColumnsSoundlist.Checked = False
            ChannelGrid.Cols("Soundlist").Visible = False

        Case "File"
            MainForm.mnuColumnsFile.Checked = False
            ChannelGrid.Cols("File").Visible = False

        Case "Time"
            MainForm.mnuColumnsTime.Checked = False
            ChannelGrid.Cols("Time").Visible = False

        Case "Countdown"
            MainForm.mnuColumnsCountdown.Checked = False
            ChannelGrid.Cols("Countdown").Visible = False

        Case "Length"
            MainForm.mnuColumnsLength.Checked = False
            ChannelGrid.Cols("Length").Visible = False


        Case "Restart"
            MainForm.mnuColumnsRestart.Checked = False
            ChannelGrid.Cols("Restart").Visible = False

        Case "Loop"
            MainForm.mnuColumnsLoop.Checked = False
            ChannelGrid.Cols("Loop").Visible = False


        Case "Pause"
            MainForm.mnuColumnsPause.Checked = False
            ChannelGrid.Cols("Pause").Visible = False

        Case "Hold"
            MainForm.mnuColumnsHold.Checked = False
            ChannelGrid.Cols("Hold").Visible = False

        Case "Jump"
            MainForm.mnuColumnsJump.Checked = False
            ChannelGrid.Cols("Jump").Visible = False

        Case "Auto"
            MainForm.mnuColumnsAuto.Checked = False
            ChannelGrid.Cols("Auto").Visible = False

        Case "Range Start"
            MainForm.mnuColumnsRangeStart.Checked = False
            ChannelGrid.Cols("Range Start").Visible = False

        Case "Range End"
            MainForm.mnuColumnsRangeEnd.Checked = False
            ChannelGrid.Cols("Range End").Visible = False

        Case "Range"
            MainForm.mnuColumnsRange.Checked = False
            ChannelGrid.Cols("Range").Visible = False


        Case "Fade In"
            MainForm.mnuColumnsFadeIn.Checked = False
            ChannelGrid.Cols("Fade In").Visible = False

        Case "Fade In Curve"
            MainForm.mnuColumnsFadeInCurve.Checked = False
            ChannelGrid.Cols("Fade In Curve").Visible = False

        Case "Fade Out"
            MainForm.mnuColumnsFadeOut.Checked = False
            ChannelGrid.Cols("Fade Out").Visible = False

        Case "Fade Out Curve"
            MainForm.mnuColumnsFadeOutCurve.Checked = False
            ChannelGrid.Cols("Fade Out Curve").Visible = False

        Case "Fades"
            MainForm.mnuColumnsFades.Checked = False
            ChannelGrid.Cols("Fades").Visible = False

        Case "Output"
            MainForm.mnuColumnsOutput.Checked = False
            ChannelGrid.Cols("Output").Visible = False

        Case "Surround"
            MainForm.mnuColumnsSurround.Checked = False
            ChannelGrid.Cols("Surround").Visible = False

        Case "Volume"
            MainForm.mnuColumnsVolume.Checked = False
            ChannelGrid.Cols("Volume").Visible = False

        Case "Pan"
            MainForm.mnuColumnsPan.Checked = False
            ChannelGrid.Cols("Pan").Visible = False

        Case "Varispeed"
            MainForm.mnuColumnsVarispeed.Checked = False
            ChannelGrid.Cols("Varispeed").Visible = False

        Case "Play Group"
            MainForm.mnuColumnsPlayGroup.Checked = False
            ChannelGrid.Cols("Play Group").Visible = False

        Case "Stop Group"
            MainForm.mnuColumnsStopGroup.Checked = False
            ChannelGrid.Cols("Stop Group").Visible = False

        Case "Midi In"
            MainForm.mnuColumnsMidiIn.Checked = False
            ChannelGrid.Cols("Midi In").Visible = False

        Case "Midi In Channel"
            MainForm.mnuColumnsMidiInChannel.Checked = False
            ChannelGrid.Cols("Midi In Channel").Visible = False

        Case "Midi Out"
            MainForm.mnuColumnsMidiOut.Checked = False
            ChannelGrid.Cols("Midi Out").Visible = False

        Case "Midi Out Channel"
            MainForm.mnuColumnsMidiOutChannel.Checked = False
            ChannelGrid.Cols("Midi Out Channel").Visible = False

        Case "Midi"
            MainForm.mnuColumnsMidi.Checked = False
            ChannelGrid.Cols("Midi").Visible = False

        Case "GPIO In"
            MainForm.mnuColumnsGPIOIn.Checked = False
            ChannelGrid.Cols("GPIO In").Visible = False

        Case "GPIO Out"
            MainForm.mnuColumnsGPIOOut.Checked = False
            ChannelGrid.Cols("GPIO Out").Visible = False

        Case "GPIO"
            MainForm.mnuColumnsGPIO.Checked = False
            ChannelGrid.Cols("GPIO").Visible = False

        Case "MTC Start"
            MainForm.mnuColumnsMTCStart.Checked = False
            ChannelGrid.Cols("MTC Start").Visible = False

        Case "MTC Stop"
            MainForm.mnuColumnsMTCStop.Checked = False
            ChannelGrid.Cols("MTC Stop").Visible = False

        Case "MTC"
            MainForm.mnuColumnsMTC.Checked = False
            ChannelGrid.Cols("MTC").Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' Edits the grid's empty-area style in place; unlike the indicator colours, no field, image or
    ''' menu item is updated alongside it.
    ''' </summary>
    Public Sub ChangeEmptyAreaBackgroundColor()

        ' These three flags let the user reach the custom-colour panel and open the dialog with
        ' that panel already expanded. They are set on every call because ColorDialog1 is shared
        ' with the other colour routines.
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        ' Presetting Color makes the dialog open on the colour currently in use, so a user who
        ' confirms without changing anything keeps it.
        MainForm.ColorDialog1.Color = ChannelGrid.Styles.EmptyArea.BackColor
        ' Any result other than Cancel counts as acceptance; on Cancel the style is left
        ' untouched.
        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            ChannelGrid.Styles.EmptyArea.BackColor = MainForm.ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Follows the empty-area pattern, but the accepted colour goes through SetPlayIndicatorColor,
    ''' so the stored field, the row style and the images all change together.
    ''' </summary>
    Public Sub ChangePlayIndicatorColorDialog()
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        MainForm.ColorDialog1.Color = Grid.ChannelPlayIndicatorColor

        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            SetPlayIndicatorColor(MainForm.ColorDialog1.Color)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the play dialog for the pause state, routing the chosen colour through
    ''' SetPauseIndicatorColor.
    ''' </summary>
    Public Sub ChangePauseIndicatorColorDialog()
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        MainForm.ColorDialog1.Color = Grid.ChannelPauseIndicatorColor

        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            SetPauseIndicatorColor(MainForm.ColorDialog1.Color)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the play dialog for the end state; the accepted colour is handed to
    ''' SetEndIndicatorColor.
    ''' </summary>
    Public Sub ChangeEndIndicatorColorDialog()
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        MainForm.ColorDialog1.Color = Grid.ChannelEndIndicatorColor

        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            SetEndIndicatorColor(MainForm.ColorDialog1.Color)
        End If

    End Sub


    ''' <summary>
    ''' Public, so a colour can be applied without showing the dialog; the dialog routine above is
    ''' one caller.
    ''' </summary>
    Public Sub SetPlayIndicatorColor(ByVal iColor As Color)
        ' The field is written first because the following lines read it back instead of iColor.
        ' ChangePlayIndicatorColorDialog also presets the dialog from this field the next time it
        ' opens.
        Grid.ChannelPlayIndicatorColor = iColor

        ChannelNumberPlayStyle.BackColor = Grid.ChannelPlayIndicatorColor
        ' Runs before the two image reads below, so ButtonGreenStyle and the menu item take
        ' picPlayIndicator's image as it stands after this call.
        CreatePlayIndicatorButtonGraphic(Grid.ChannelPlayIndicatorColor)

        ' The button style and the menu item get the same image, so the menu entry shows the
        ' current play colour.
        ButtonGreenStyle.BackgroundImage = Images.picPlayIndicator.Image
        MainForm.mnuGridPlayStatusColor.Image = Images.picPlayIndicator.Image

    End Sub

    ''' <summary>
    ''' Follows the same sequence as SetPlayIndicatorColor, applied to the pause style, the orange
    ''' button style and the pause menu item.
    ''' </summary>
    Public Sub SetPauseIndicatorColor(ByVal iColor As Color)
        Grid.ChannelPauseIndicatorColor = iColor

        ChannelNumberPauseStyle.BackColor = Grid.ChannelPauseIndicatorColor
        ' Passes the field, which already holds iColor from the line above. This call must stay
        ' before the read of picPauseIndicator's image below.
        CreatePauseIndicatorButtonGraphic(ChannelPauseIndicatorColor)

        ButtonOrangeStyle.BackgroundImage = Images.picPauseIndicator.Image
        MainForm.mnuGridPauseStatusColor.Image = Images.picPauseIndicator.Image

    End Sub

End Module
