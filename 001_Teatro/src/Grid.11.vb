' Lets the user pick a new background color for one column of ChannelGrid and applies it through a
' named cell style for that column. ChangeColumnBackColor reads the column's name and seeds the
' shared MainForm.ColorDialog1 with the current color. If the user confirms, it updates the
' matching ColumnStyle_ object and its LocalStyleUsed_ flag. Grid columns are then restyled row by
' row between BeginUpdate and EndUpdate, while the Soundlist column is handled apart by recoloring
' the lstSoundlistArray controls. The flags mark which columns already carry their own style, so
' the global look is copied into a column style only the first time that column is customized.
Partial Module Grid

#Region "Columns"
    ''' <summary>
    ''' column is a grid column index, but only the Name found at that index decides which style is
    ''' edited. Nothing changes if the dialog is cancelled or the name matches no case below.
    ''' </summary>
    Public Sub ChangeColumnBackColor(ByVal column As Integer)

        ' Any runtime error jumps to Fehler, which calls EndUpdate, so a failure part way through
        ' the row loop still ends the grid update. The normal path also falls through into that
        ' label after the loop.
        On Error GoTo Fehler

        Dim ColName As String = ChannelGrid.Cols(column).Name
        ' Stays empty unless a grid case below sets it. The Soundlist and Else branches leave
        ' before it would be read.
        Dim StyleName As String = ""

        ' The dialog opens with the custom color area already expanded, so any color can be
        ' picked, not only the basic palette.
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True

        If ColName = "Soundlist" Then
            ' The start color is read from list 1, or from list 2 when channel 1 is the selected
            ' one, so it is never taken from the list of SelectedChannel.
            If SelectedChannel = 1 Then
                MainForm.ColorDialog1.Color = lstSoundlistArray(2).BackColor
            Else
                MainForm.ColorDialog1.Color = lstSoundlistArray(1).BackColor
            End If
        Else
            ' Other columns start from the style of row 1, the first row the loop below restyles,
            ' so the dialog opens on the color that column currently shows there.
            MainForm.ColorDialog1.Color = ChannelGrid.GetCellStyle(1, column).BackColor
        End If

        ' Cancel leaves before any style or flag changes and before BeginUpdate, so exiting here
        ' needs no matching EndUpdate.
        If MainForm.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Each grid case follows one pattern. It sets the new BackColor on that column's style
        ' object and records the style's name for SetCellStyle. If the column has no local style
        ' yet, it first copies Font, ForeColor and border color from GlobalGridStyle, then sets
        ' its flag. The copy runs only while the flag is False, so a second change keeps the font
        ' and fore color the column already has. Example: the first change on Key copies all three
        ' from GlobalGridStyle; a later change on Key only alters ColumnStyle_Key.BackColor.
        Select Case ColName

            ' In a VB single-line If, every colon-separated statement after Then belongs to the
            ' If. So the flag assignment at the end runs only together with the three copies.
            Case "Key" : ColumnStyle_Key.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Key" : If LocalStyleUsed_Key = False Then ColumnStyle_Key.Font = GlobalGridStyle.Font : ColumnStyle_Key.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Key.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Key = True
            Case "Info" : ColumnStyle_Info.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Info" : If LocalStyleUsed_Info = False Then ColumnStyle_Info.Font = GlobalGridStyle.Font : ColumnStyle_Info.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Info.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Info = True
            Case "Progress" : ColumnStyle_Progress.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Progress" : If LocalStyleUsed_Progress = False Then ColumnStyle_Progress.Font = GlobalGridStyle.Font : ColumnStyle_Progress.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Progress.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Progress = True
            Case "Level" : ColumnStyle_Level.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Level" : If LocalStyleUsed_Level = False Then ColumnStyle_Level.Font = GlobalGridStyle.Font : ColumnStyle_Level.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Level.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Level = True
            ' Unlike the other cases, this single-line If ends at the end of this line. So the
            ' flag assignment and the call on the next line run on every Sound color change.
            Case "Sound" : ColumnStyle_Sound.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Sound" : If LocalStyleUsed_Sound = False Then ColumnStyle_Sound.Font = GlobalGridStyle.Font : ColumnStyle_Sound.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Sound.Border.Color = GlobalGridStyle.Border.Color
                ' SetColumnStyle_SoundIsMissing runs after ColumnStyle_Sound has its new color. It
                ' also runs before the loop below gives ColumnStyle_SoundIsMissing to cells whose
                ' text contains (?).
                LocalStyleUsed_Sound = True : SetColumnStyle_SoundIsMissing()
            ' This column is not restyled through grid cells here. Its color goes to the separate
            ' list controls, and ColumnStyle_Soundlist is kept in step.
            Case "Soundlist"
                ' All 64 lists, indexes 1 to 64, get the same back color, including the list of
                ' the selected channel.
                For i As Integer = 1 To 64 : lstSoundlistArray(i).BackColor = MainForm.ColorDialog1.Color : Next
                ColumnStyle_Soundlist.BackColor = MainForm.ColorDialog1.Color
                ' Only on the first change do the lists take Font and ForeColor from
                ' GlobalGridStyle. The border color goes on ColumnStyle_Soundlist, because no
                ' border is set on the list controls here.
                If LocalStyleUsed_Soundlist = False Then
                    For i As Integer = 1 To 64 : lstSoundlistArray(i).Font = GlobalGridStyle.Font : lstSoundlistArray(i).ForeColor = GlobalGridStyle.ForeColor : Next
                    ColumnStyle_Soundlist.Border.Color = GlobalGridStyle.Border.Color
                End If
                ' The flag is set on every Soundlist change. SetSoundlistSelection runs after all
                ' 64 lists were recolored, so whatever it applies to the list of SelectedChannel
                ' is not overwritten by the loop above.
                LocalStyleUsed_Soundlist = True : SetSoundlistSelection(SelectedChannel)
                ' StyleName is still empty here, so leaving now skips the row loop. BeginUpdate
                ' has not run, so skipping EndUpdate at Fehler keeps the two calls balanced.
                Exit Sub

            Case "Time" : ColumnStyle_Time.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Time" : If LocalStyleUsed_Time = False Then ColumnStyle_Time.Font = GlobalGridStyle.Font : ColumnStyle_Time.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Time.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Time = True
            Case "Countdown" : ColumnStyle_Countdown.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Countdown" : If LocalStyleUsed_Countdown = False Then ColumnStyle_Countdown.Font = GlobalGridStyle.Font : ColumnStyle_Countdown.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Countdown.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Countdown = True
            Case "Length" : ColumnStyle_Length.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Length" : If LocalStyleUsed_Length = False Then ColumnStyle_Length.Font = GlobalGridStyle.Font : ColumnStyle_Length.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Length.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Length = True
            Case "Restart" : ColumnStyle_Restart.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Restart" : If LocalStyleUsed_Restart = False Then ColumnStyle_Restart.Font = GlobalGridStyle.Font : ColumnStyle_Restart.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Restart.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Restart = True
            Case "Loop" : ColumnStyle_Loop.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Loop" : If LocalStyleUsed_Loop = False Then ColumnStyle_Loop.Font = GlobalGridStyle.Font : ColumnStyle_Loop.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Loop.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Loop = True
            Case "Pause" : ColumnStyle_Pause.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Pause" : If LocalStyleUsed_Pause = False Then ColumnStyle_Pause.Font = GlobalGridStyle.Font : ColumnStyle_Pause.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Pause.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Pause = True
            Case "Hold" : ColumnStyle_Hold.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Hold" : If LocalStyleUsed_Hold = False Then ColumnStyle_Hold.Font = GlobalGridStyle.Font : ColumnStyle_Hold.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Hold.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Hold = True
            Case "Jump" : ColumnStyle_Jump.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Jump" : If LocalStyleUsed_Jump = False Then ColumnStyle_Jump.Font = GlobalGridStyle.Font : ColumnStyle_Jump.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Jump.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Jump = True
            Case "Auto" : ColumnStyle_Auto.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Auto" : If LocalStyleUsed_Auto = False Then ColumnStyle_Auto.Font = GlobalGridStyle.Font : ColumnStyle_Auto.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Auto.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Auto = True
            Case "Range Start" : ColumnStyle_RangeStart.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_RangeStart" : If LocalStyleUsed_RangeStart = False Then ColumnStyle_RangeStart.Font = GlobalGridStyle.Font : ColumnStyle_RangeStart.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_RangeStart.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_RangeStart = True
            Case "Range End" : ColumnStyle_RangeEnd.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_RangeEnd" : If LocalStyleUsed_RangeEnd = False Then ColumnStyle_RangeEnd.Font = GlobalGridStyle.Font : ColumnStyle_RangeEnd.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_RangeEnd.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_RangeEnd = True
            Case "Range" : ColumnStyle_Range.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Range" : If LocalStyleUsed_Range = False Then ColumnStyle_Range.Font = GlobalGridStyle.Font : ColumnStyle_Range.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Range.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Range = True
            Case "Fade In" : ColumnStyle_FadeIn.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_FadeIn" : If LocalStyleUsed_FadeIn = False Then ColumnStyle_FadeIn.Font = GlobalGridStyle.Font : ColumnStyle_FadeIn.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_FadeIn.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_FadeIn = True
            Case "Fade In Curve" : ColumnStyle_FadeInCurve.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_FadeInCurve" : If LocalStyleUsed_FadeInCurve = False Then ColumnStyle_FadeInCurve.Font = GlobalGridStyle.Font : ColumnStyle_FadeInCurve.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_FadeInCurve.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_FadeInCurve = True
            Case "Fade Out" : ColumnStyle_FadeOut.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_FadeOut" : If LocalStyleUsed_FadeOut = False Then ColumnStyle_FadeOut.Font = GlobalGridStyle.Font : ColumnStyle_FadeOut.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_FadeOut.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_FadeOut = True
            Case "Fade Out Curve" : ColumnStyle_FadeOutCurve.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_FadeOutCurve" : If LocalStyleUsed_FadeOutCurve = False Then ColumnStyle_FadeOutCurve.Font = GlobalGridStyle.Font : ColumnStyle_FadeOutCurve.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_FadeOutCurve.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_FadeOutCurve = True
            Case "Fades" : ColumnStyle_Fades.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Fades" : If LocalStyleUsed_Fades = False Then ColumnStyle_Fades.Font = GlobalGridStyle.Font : ColumnStyle_Fades.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Fades.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Fades = True
            Case "Output" : ColumnStyle_Output.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Output" : If LocalStyleUsed_Output = False Then ColumnStyle_Output.Font = GlobalGridStyle.Font : ColumnStyle_Output.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Output.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Output = True
            Case "Surround" : ColumnStyle_SurroundSpeaker.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_SurroundSpeaker" : If LocalStyleUsed_SurroundSpeaker = False Then ColumnStyle_SurroundSpeaker.Font = GlobalGridStyle.Font : ColumnStyle_SurroundSpeaker.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_SurroundSpeaker.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_SurroundSpeaker = True
            Case "Volume" : ColumnStyle_Volume.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Volume" : If LocalStyleUsed_Volume = False Then ColumnStyle_Volume.Font = GlobalGridStyle.Font : ColumnStyle_Volume.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Volume.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Volume = True
            Case "Pan" : ColumnStyle_Pan.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Pan" : If LocalStyleUsed_Pan = False Then ColumnStyle_Pan.Font = GlobalGridStyle.Font : ColumnStyle_Pan.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Pan.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Pan = True
            Case "Varispeed" : ColumnStyle_Varispeed.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Varispeed" : If LocalStyleUsed_Varispeed = False Then ColumnStyle_Varispeed.Font = GlobalGridStyle.Font : ColumnStyle_Varispeed.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Varispeed.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Varispeed = True
            Case "Play Group" : ColumnStyle_PlayGroup.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_PlayGroup" : If LocalStyleUsed_PlayGroup = False Then ColumnStyle_PlayGroup.Font = GlobalGridStyle.Font : ColumnStyle_PlayGroup.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_PlayGroup.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_PlayGroup = True
            Case "Stop Group" : ColumnStyle_StopGroup.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_StopGroup" : If LocalStyleUsed_StopGroup = False Then ColumnStyle_StopGroup.Font = GlobalGridStyle.Font : ColumnStyle_StopGroup.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_StopGroup.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_StopGroup = True

            Case "Midi In" : ColumnStyle_MidiIn.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MidiIn" : If LocalStyleUsed_MidiIn = False Then ColumnStyle_MidiIn.Font = GlobalGridStyle.Font : ColumnStyle_MidiIn.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MidiIn.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MidiIn = True
            Case "Midi In Channel" : ColumnStyle_MidiInChannel.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MidiInChannel" : If LocalStyleUsed_MidiInChannel = False Then ColumnStyle_MidiInChannel.Font = GlobalGridStyle.Font : ColumnStyle_MidiInChannel.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MidiInChannel.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MidiInChannel = True
            Case "Midi Out" : ColumnStyle_MidiOut.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MidiOut" : If LocalStyleUsed_MidiOut = False Then ColumnStyle_MidiOut.Font = GlobalGridStyle.Font : ColumnStyle_MidiOut.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MidiOut.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MidiOut = True
            Case "Midi Out Channel" : ColumnStyle_MidiOutChannel.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MidiOutChannel" : If LocalStyleUsed_MidiOutChannel = False Then ColumnStyle_MidiOutChannel.Font = GlobalGridStyle.Font : ColumnStyle_MidiOutChannel.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MidiOutChannel.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MidiOutChannel = True
            Case "Midi" : ColumnStyle_Midi.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_Midi" : If LocalStyleUsed_Midi = False Then ColumnStyle_Midi.Font = GlobalGridStyle.Font : ColumnStyle_Midi.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_Midi.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_Midi = True

            Case "GPIO In" : ColumnStyle_GPIOIn.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_GPIOIn" : If LocalStyleUsed_GPIOIn = False Then ColumnStyle_GPIOIn.Font = GlobalGridStyle.Font : ColumnStyle_GPIOIn.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_GPIOIn.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_GPIOIn = True
            Case "GPIO Out" : ColumnStyle_GPIOOut.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_GPIOOut" : If LocalStyleUsed_GPIOOut = False Then ColumnStyle_GPIOOut.Font = GlobalGridStyle.Font : ColumnStyle_GPIOOut.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_GPIOOut.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_GPIOOut = True
            Case "GPIO" : ColumnStyle_GPIO.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_GPIO" : If LocalStyleUsed_GPIO = False Then ColumnStyle_GPIO.Font = GlobalGridStyle.Font : ColumnStyle_GPIO.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_GPIO.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_GPIO = True

            ' The recorded string is ColumnStyle_MTCStart, not the variable name
            ' ColumnStyle_MTCStartTime. SetCellStyle goes only by this string, so it must equal
            ' the name under which the grid holds this style. The same applies to
            ' ColumnStyle_MTCStop on the next line.
            Case "MTC Start" : ColumnStyle_MTCStartTime.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MTCStart" : If LocalStyleUsed_MTCStartTime = False Then ColumnStyle_MTCStartTime.Font = GlobalGridStyle.Font : ColumnStyle_MTCStartTime.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MTCStartTime.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MTCStartTime = True
            Case "MTC Stop" : ColumnStyle_MTCStopTime.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MTCStop" : If LocalStyleUsed_MTCStopTime = False Then ColumnStyle_MTCStopTime.Font = GlobalGridStyle.Font : ColumnStyle_MTCStopTime.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MTCStopTime.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MTCStopTime = True

            Case "MTC" : ColumnStyle_MTC.BackColor = MainForm.ColorDialog1.Color : StyleName = "ColumnStyle_MTC" : If LocalStyleUsed_MTC = False Then ColumnStyle_MTC.Font = GlobalGridStyle.Font : ColumnStyle_MTC.ForeColor = GlobalGridStyle.ForeColor : ColumnStyle_MTC.Border.Color = GlobalGridStyle.Border.Color : LocalStyleUsed_MTC = True

            ' A column whose name has no case here changes nothing, even after the dialog was
            ' confirmed. BeginUpdate has not run, so leaving without EndUpdate is balanced.
            Case Else : Exit Sub
        End Select

        ' Suspends repainting while up to 64 cell styles are set one by one. The matching
        ' EndUpdate is at Fehler and is reached both after the loop and on an error.
        ChannelGrid.BeginUpdate()

        ' Only rows 1 to 64 are restyled, so row 0 and any rows past 64 keep their current styles.
        ' This count matches the 64 lists recolored in the Soundlist case.
        For i As Integer = 1 To 64
            ' The cell is given the style by the name in StyleName. The column index is looked up
            ' from ColName again on every row.
            ChannelGrid.SetCellStyle(i, ChannelGrid.Cols(ColName).Index, StyleName)
            ' This must follow the line above for the same row. Otherwise the plain column style
            ' would replace the missing-sound style. A cell counts as missing when its text
            ' contains "(?)". A cell that holds Nothing is not a missing sound and keeps the column
            ' style.
            If StyleName = "ColumnStyle_Sound" AndAlso ChannelGrid(i, "Sound") IsNot Nothing AndAlso ChannelGrid(i, "Sound").ToString.Contains("(?)") Then ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
        Next

' Reached both by falling through after the loop and by a jump from On Error. An error that lands
' here is not reported further once the Sub ends.
Fehler:
        ChannelGrid.EndUpdate()

    End Sub
#End Region


End Module
