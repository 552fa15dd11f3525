' Lets the user choose a new text color for one grid column through the main form's color dialog,
' stores that color in the column's own style object, and reapplies that style to all 64 rows. The
' dialog opens on the column's current color, taken from row 1 or from the first sound-list
' control. The first time a column is recolored, its local style copies font, back color and
' border color from GlobalGridStyle, and a module-level flag keeps that copy from happening again.
' The Soundlist column is a set of 64 separate controls, so it is colored directly and returns
' before the grid loop. For other columns, grid redraw is suspended around the loop, and the error
' handler also ends that suspension.
Partial Module Grid

  ''' <summary>
  ''' column is an index into ChannelGrid.Cols, but only the column's Name decides which branch
  ''' runs, so a column whose name matches no Case string is silently ignored.
  ''' </summary>
  Public Sub ChangeColumnFontColor(ByVal column As Integer)

    ' Any runtime error jumps to Err_, where EndUpdate runs, and the normal path falls through to
    ' the same label after the loop, so the grid leaves update mode on both paths once the loop
    ' has started.
    On Error GoTo Err_

    ' ColName is used twice: to choose the Case below and, after the Select, to look up the
    ' column's index again through Cols(ColName).Index.
    Dim ColName As String = ChannelGrid.Cols(column).Name
    ' Stays empty only on paths that exit before the loop (cancel, Soundlist, Case Else); each
    ' grid branch that reaches the loop sets it to the name of the style that SetCellStyle
    ' applies.
    Dim TargetColumnStyle As String = ""

    ' Define Settings.
    MainForm.ColorDialog1.AllowFullOpen = True
    ' Together these let the user pick any color and open the dialog with the custom-color panel
    ' already expanded.
    MainForm.ColorDialog1.AnyColor = True
    MainForm.ColorDialog1.FullOpen = True

    ' Get actual Color.
    If ColName = "Soundlist" Then
      ' The Soundlist column is drawn by the controls in lstSoundlistArray, and the branch below
      ' gives all 64 of them the same color, so element 1 stands for the whole column.
      MainForm.ColorDialog1.Color = lstSoundlistArray(1).ForeColor
    Else
      ' Other columns read the fore color of row 1's cell style, row 1 being the first row the
      ' loop below styles, so the dialog starts at the color already shown.
      MainForm.ColorDialog1.Color = ChannelGrid.GetCellStyle(1, column).ForeColor
    End If

    ' Show Dialog.
    If MainForm.ColorDialog1.ShowDialog = DialogResult.Cancel Then Exit Sub

    ' Change color of the column cells.
    Select Case ColName

      ' Each grid branch follows one pattern: set ForeColor on the column's style object, record
      ' that style's name for SetCellStyle, and on first use copy Font, BackColor and Border.Color
      ' from GlobalGridStyle. For example, the first Key recolor copies the global font and
      ' colors; a second Key recolor changes only ForeColor and keeps whatever the local style
      ' holds.
      Case "Key"
        ColumnStyle_Key.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Key"
        If LocalStyleUsed_Key = False Then
          ColumnStyle_Key.Font = GlobalGridStyle.Font
          ColumnStyle_Key.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Key.Border.Color = GlobalGridStyle.Border.Color
        End If
        ' Module-level state kept across calls; once True, later calls for Key skip the copy from
        ' GlobalGridStyle.
        LocalStyleUsed_Key = True

      Case "Info"
        ColumnStyle_Info.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Info"
        If LocalStyleUsed_Info = False Then
          ColumnStyle_Info.Font = GlobalGridStyle.Font
          ColumnStyle_Info.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Info.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Info = True

      Case "Progress"
        ColumnStyle_Progress.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Progress"
        If LocalStyleUsed_Progress = False Then
          ColumnStyle_Progress.Font = GlobalGridStyle.Font
          ColumnStyle_Progress.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Progress.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Progress = True

      Case "Level"
        ColumnStyle_Level.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Level"
        If LocalStyleUsed_Level = False Then
          ColumnStyle_Level.Font = GlobalGridStyle.Font
          ColumnStyle_Level.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Level.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Level = True

      Case "Sound"
        ColumnStyle_Sound.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Sound"
        If LocalStyleUsed_Sound = False Then
          ColumnStyle_Sound.Font = GlobalGridStyle.Font
          ColumnStyle_Sound.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Sound.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Sound = True
        ' Runs before the loop below, which gives missing-sound rows ColumnStyle_SoundIsMissing,
        ' so those rows receive that style as it stands after this call.
        SetColumnStyle_SoundIsMissing()

      ' These are controls rather than cells, so SetCellStyle is not used; their colors are set
      ' one by one, and the branch returns before the grid loop.
      Case "Soundlist"
        ' Indices 1 to 64 match the 64 rows the grid loop covers, and every control gets the same
        ' fore color.
        For Index As Integer = 1 To 64
          lstSoundlistArray(Index).ForeColor = MainForm.ColorDialog1.Color
        Next
        If LocalStyleUsed_Soundlist = False Then
          ' On the first Soundlist recolor, the font and back color go to each control, because
          ' they draw the text.
          For Index As Integer = 1 To 64
            lstSoundlistArray(Index).Font = GlobalGridStyle.Font
            lstSoundlistArray(Index).BackColor = GlobalGridStyle.BackColor
          Next
          ' The column's grid style still takes border and back color from the global style, so
          ' the cells behind the controls match them.
          ColumnStyle_Soundlist.Border.Color = GlobalGridStyle.Border.Color
          ColumnStyle_Soundlist.BackColor = GlobalGridStyle.BackColor
        End If
        LocalStyleUsed_Soundlist = True
        ' Redraws the selection state for SelectedChannel after the recolor; Exit Sub then skips
        ' both the loop and EndUpdate, which is consistent because BeginUpdate has not yet been
        ' called on this path.
        SetSoundlistSelection(SelectedChannel)
        Exit Sub

      Case "Time"
        ColumnStyle_Time.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Time"
        If LocalStyleUsed_Time = False Then
          ColumnStyle_Time.Font = GlobalGridStyle.Font
          ColumnStyle_Time.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Time.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Time = True

      Case "Countdown"
        ColumnStyle_Countdown.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Countdown"
        If LocalStyleUsed_Countdown = False Then
          ColumnStyle_Countdown.Font = GlobalGridStyle.Font
          ColumnStyle_Countdown.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Countdown.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Countdown = True

      Case "Length"
        ColumnStyle_Length.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Length"
        If LocalStyleUsed_Length = False Then
          ColumnStyle_Length.Font = GlobalGridStyle.Font
          ColumnStyle_Length.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Length.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Length = True

      Case "Restart"
        ColumnStyle_Restart.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Restart"
        If LocalStyleUsed_Restart = False Then
          ColumnStyle_Restart.Font = GlobalGridStyle.Font
          ColumnStyle_Restart.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Restart.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Restart = True

#Region " Playback Options "

      ' Case strings must match the column name exactly, including spaces; renaming a grid column
      ' without changing its Case here sends it to Case Else, and the color change is dropped.
      Case "Loop"
        ColumnStyle_Loop.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Loop"
        If LocalStyleUsed_Loop = False Then
          ColumnStyle_Loop.Font = GlobalGridStyle.Font
          ColumnStyle_Loop.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Loop.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Loop = True

      Case "Pause"
        ColumnStyle_Pause.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Pause"
        If LocalStyleUsed_Pause = False Then
          ColumnStyle_Pause.Font = GlobalGridStyle.Font
          ColumnStyle_Pause.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Pause.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Pause = True

      Case "Hold"
        ColumnStyle_Hold.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Hold"
        If LocalStyleUsed_Hold = False Then
          ColumnStyle_Hold.Font = GlobalGridStyle.Font
          ColumnStyle_Hold.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Hold.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Hold = True

      Case "Jump"
        ColumnStyle_Jump.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Jump"
        If LocalStyleUsed_Jump = False Then
          ColumnStyle_Jump.Font = GlobalGridStyle.Font
          ColumnStyle_Jump.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Jump.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Jump = True


      ' Same pattern as above: the style object, the string passed to SetCellStyle and the
      ' LocalStyleUsed flag all belong to this one column and change together.
      Case "Auto"
        ColumnStyle_Auto.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Auto"
        If LocalStyleUsed_Auto = False Then
          ColumnStyle_Auto.Font = GlobalGridStyle.Font
          ColumnStyle_Auto.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Auto.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Auto = True

      Case "Range Start"
        ColumnStyle_RangeStart.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_RangeStart"
        If LocalStyleUsed_RangeStart = False Then
          ColumnStyle_RangeStart.Font = GlobalGridStyle.Font
          ColumnStyle_RangeStart.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_RangeStart.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_RangeStart = True

      Case "Range End"
        ColumnStyle_RangeEnd.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_RangeEnd"
        If LocalStyleUsed_RangeEnd = False Then
          ColumnStyle_RangeEnd.Font = GlobalGridStyle.Font
          ColumnStyle_RangeEnd.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_RangeEnd.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_RangeEnd = True


      Case "Range"
        ColumnStyle_Range.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Range"
        If LocalStyleUsed_Range = False Then
          ColumnStyle_Range.Font = GlobalGridStyle.Font
          ColumnStyle_Range.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Range.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Range = True

#End Region

#Region " Mixing Options "

      ' Column names with spaces map to style objects and flags without spaces, for example "Fade
      ' In" to ColumnStyle_FadeIn and LocalStyleUsed_FadeIn.
      Case "Fade In"
        ColumnStyle_FadeIn.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_FadeIn"
        If LocalStyleUsed_FadeIn = False Then
          ColumnStyle_FadeIn.Font = GlobalGridStyle.Font
          ColumnStyle_FadeIn.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_FadeIn.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_FadeIn = True

      Case "Fade In Curve"
        ColumnStyle_FadeInCurve.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_FadeInCurve"
        If LocalStyleUsed_FadeInCurve = False Then
          ColumnStyle_FadeInCurve.Font = GlobalGridStyle.Font
          ColumnStyle_FadeInCurve.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_FadeInCurve.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_FadeInCurve = True

      Case "Fade Out"
        ColumnStyle_FadeOut.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_FadeOut"
        If LocalStyleUsed_FadeOut = False Then
          ColumnStyle_FadeOut.Font = GlobalGridStyle.Font
          ColumnStyle_FadeOut.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_FadeOut.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_FadeOut = True

      Case "Fade Out Curve"
        ColumnStyle_FadeOutCurve.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_FadeOutCurve"
        If LocalStyleUsed_FadeOutCurve = False Then
          ColumnStyle_FadeOutCurve.Font = GlobalGridStyle.Font
          ColumnStyle_FadeOutCurve.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_FadeOutCurve.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_FadeOutCurve = True

      Case "Fades"
        ColumnStyle_Fades.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Fades"
        If LocalStyleUsed_Fades = False Then
          ColumnStyle_Fades.Font = GlobalGridStyle.Font
          ColumnStyle_Fades.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Fades.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Fades = True

      Case "Output"
        ColumnStyle_Output.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Output"
        If LocalStyleUsed_Output = False Then
          ColumnStyle_Output.Font = GlobalGridStyle.Font
          ColumnStyle_Output.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Output.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Output = True

      Case "Surround"
        ' The column is named "Surround" while its style and flag are named SurroundSpeaker, so a
        ' search for one name does not find the other.
        ColumnStyle_SurroundSpeaker.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_SurroundSpeaker"
        If LocalStyleUsed_SurroundSpeaker = False Then
          ColumnStyle_SurroundSpeaker.Font = GlobalGridStyle.Font
          ColumnStyle_SurroundSpeaker.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_SurroundSpeaker.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_SurroundSpeaker = True

      Case "Volume"
        ColumnStyle_Volume.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Volume"
        If LocalStyleUsed_Volume = False Then
          ColumnStyle_Volume.Font = GlobalGridStyle.Font
          ColumnStyle_Volume.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Volume.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Volume = True

      Case "Pan"
        ColumnStyle_Pan.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Pan"
        If LocalStyleUsed_Pan = False Then
          ColumnStyle_Pan.Font = GlobalGridStyle.Font
          ColumnStyle_Pan.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Pan.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Pan = True

      Case "Varispeed"
        ColumnStyle_Varispeed.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Varispeed"
        If LocalStyleUsed_Varispeed = False Then
          ColumnStyle_Varispeed.Font = GlobalGridStyle.Font
          ColumnStyle_Varispeed.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Varispeed.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Varispeed = True

#End Region

#Region " Group Playback Options "

      ' Group columns have their own style objects, independent of the other columns, so
      ' recoloring one leaves the others as they were.
      Case "Play Group"
        ColumnStyle_PlayGroup.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_PlayGroup"
        If LocalStyleUsed_PlayGroup = False Then
          ColumnStyle_PlayGroup.Font = GlobalGridStyle.Font
          ColumnStyle_PlayGroup.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_PlayGroup.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_PlayGroup = True

      Case "Stop Group"
        ColumnStyle_StopGroup.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_StopGroup"
        If LocalStyleUsed_StopGroup = False Then
          ColumnStyle_StopGroup.Font = GlobalGridStyle.Font
          ColumnStyle_StopGroup.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_StopGroup.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_StopGroup = True

#End Region

#Region " *MIDI Commands "

      ' Each MIDI column, including the combined "Midi" column, keeps its own style and its own
      ' first-use flag.
      Case "Midi In"
        ColumnStyle_MidiIn.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MidiIn"
        If LocalStyleUsed_MidiIn = False Then
          ColumnStyle_MidiIn.Font = GlobalGridStyle.Font
          ColumnStyle_MidiIn.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MidiIn.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MidiIn = True

      Case "Midi In Channel"
        ColumnStyle_MidiInChannel.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MidiInChannel"
        If LocalStyleUsed_MidiInChannel = False Then
          ColumnStyle_MidiInChannel.Font = GlobalGridStyle.Font
          ColumnStyle_MidiInChannel.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MidiInChannel.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MidiInChannel = True

      Case "Midi Out"
        ColumnStyle_MidiOut.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MidiOut"
        If LocalStyleUsed_MidiOut = False Then
          ColumnStyle_MidiOut.Font = GlobalGridStyle.Font
          ColumnStyle_MidiOut.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MidiOut.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MidiOut = True

      Case "Midi Out Channel"
        ColumnStyle_MidiOutChannel.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MidiOutChannel"
        If LocalStyleUsed_MidiOutChannel = False Then
          ColumnStyle_MidiOutChannel.Font = GlobalGridStyle.Font
          ColumnStyle_MidiOutChannel.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MidiOutChannel.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MidiOutChannel = True

      Case "Midi"
        ColumnStyle_Midi.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_Midi"
        If LocalStyleUsed_Midi = False Then
          ColumnStyle_Midi.Font = GlobalGridStyle.Font
          ColumnStyle_Midi.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_Midi.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_Midi = True

#End Region

#Region " *GPIO Commands "

      ' The GPIO columns follow the same per-column pattern, with separate styles for In, Out and
      ' the combined column.
      Case "GPIO In"
        ColumnStyle_GPIOIn.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_GPIOIn"
        If LocalStyleUsed_GPIOIn = False Then
          ColumnStyle_GPIOIn.Font = GlobalGridStyle.Font
          ColumnStyle_GPIOIn.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_GPIOIn.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_GPIOIn = True

      Case "GPIO Out"
        ColumnStyle_GPIOOut.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_GPIOOut"
        If LocalStyleUsed_GPIOOut = False Then
          ColumnStyle_GPIOOut.Font = GlobalGridStyle.Font
          ColumnStyle_GPIOOut.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_GPIOOut.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_GPIOOut = True

      Case "GPIO"
        ColumnStyle_GPIO.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_GPIO"
        If LocalStyleUsed_GPIO = False Then
          ColumnStyle_GPIO.Font = GlobalGridStyle.Font
          ColumnStyle_GPIO.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_GPIO.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_GPIO = True

#End Region

#Region " *MTC Commands "

      Case "MTC Start"
        ColumnStyle_MTCStartTime.ForeColor = MainForm.ColorDialog1.Color
        ' The string given to TargetColumnStyle is the style name that SetCellStyle looks up in
        ' the grid, while ColumnStyle_MTCStartTime is the object whose properties are set above.
        TargetColumnStyle = "ColumnStyle_MTCStart"
        If LocalStyleUsed_MTCStartTime = False Then
          ColumnStyle_MTCStartTime.Font = GlobalGridStyle.Font
          ColumnStyle_MTCStartTime.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MTCStartTime.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MTCStartTime = True

      Case "MTC Stop"
        ColumnStyle_MTCStopTime.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MTCStop"
        If LocalStyleUsed_MTCStopTime = False Then
          ColumnStyle_MTCStopTime.Font = GlobalGridStyle.Font
          ColumnStyle_MTCStopTime.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MTCStopTime.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MTCStopTime = True

      ' The last matched column; every branch above ends with a non-empty TargetColumnStyle and
      ' continues to the loop.
      Case "MTC"
        ColumnStyle_MTC.ForeColor = MainForm.ColorDialog1.Color
        TargetColumnStyle = "ColumnStyle_MTC"
        If LocalStyleUsed_MTC = False Then
          ColumnStyle_MTC.Font = GlobalGridStyle.Font
          ColumnStyle_MTC.BackColor = GlobalGridStyle.BackColor
          ColumnStyle_MTC.Border.Color = GlobalGridStyle.Border.Color
        End If
        LocalStyleUsed_MTC = True

#End Region

      Case Else
        ' An unrecognized column name returns before BeginUpdate, so no style flag changes and the
        ' grid is never put into update mode.
        Exit Sub

    End Select

    ' Change color of the column cells.

    ChannelGrid.BeginUpdate()
    ' BeginUpdate, on the line above, holds repainting while up to 64 or, for Sound, up to 128
    ' SetCellStyle calls run, so the grid redraws once at EndUpdate. Rows 1 to 64 are the rows
    ' this routine styles.
    For Row As Integer = 1 To 64
      ' The style is applied by name, and the column index is resolved from ColName on each row;
      ' for the Key column, rows 1 through 64 each get "ColumnStyle_Key".
      ChannelGrid.SetCellStyle(Row, ChannelGrid.Cols(ColName).Index, TargetColumnStyle)

      ' Add target style for missing sounds here.
      If TargetColumnStyle = "ColumnStyle_Sound" Then
        ' A Sound cell whose text contains "(?)" marks a missing sound. Its style is set after the
        ' column style for that row, so the missing-sound style wins. A Sound cell that holds
        ' Nothing is not a missing sound and keeps the column style.
        If ChannelGrid(Row, "Sound") IsNot Nothing AndAlso ChannelGrid(Row, "Sound").ToString.Contains("(?)") Then
          ' Applied to the same row right after the column style, so for that row it replaces the
          ' column style just set.
          ChannelGrid.SetCellStyle(Row, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
        End If
      End If

    Next
Err_:
    ' Reached by falling through after the loop or by the error jump, and it ends the update
    ' opened before the loop.
    ChannelGrid.EndUpdate()

  End Sub

End Module
