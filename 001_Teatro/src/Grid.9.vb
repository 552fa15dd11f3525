' Lets the user pick a font for one column of the channel grid and stores it in that column's own
' style object. The column's header name selects which style and which "local style used" flag are
' touched. The first time a column gets its own style, its colours and border colour are copied
' from the global grid style, so only the font visibly changes. For ordinary columns, the new
' style is then assigned by name to grid rows 1 to 64. The Soundlist column is handled separately,
' because its entries live in an array of 64 list controls rather than in grid cells.
Partial Module Grid
    ''' <summary>
    ''' Shows the font dialog seeded with the column's current font. A cancel returns with nothing
    ''' changed. Any runtime error jumps to the errorhandler label, so the routine ends normally
    ''' instead of raising. The grid's batch update is always closed there.
    ''' </summary>
    Public Sub ChangeColumnFont(ByVal column As Integer)
        'This Sub changes the font of a column of the channelgrid
        'column is the column index

        On Error GoTo errorhandler
        ' Only the column's name is used from here on. The grid loop below finds the column again
        ' through Cols(columnName).Index, which gives back the same column as long as header names
        ' are unique.
        Dim columnName As String = ChannelGrid.Cols(column).Name
        ' Stays empty unless one of the grid-column cases fills it. The Soundlist and Case Else
        ' branches exit before it is read.
        Dim targetStyle As String = ""

        ' The dialog is configured on every call because it is a single shared component on the
        ' main form, and other callers may leave different settings on it.
        MainForm.FontDialog1.AllowScriptChange = False
        MainForm.FontDialog1.FontMustExist = True
        MainForm.FontDialog1.ScriptsOnly = False
        ' Effects such as underline and strikeout are offered and end up in the returned Font. The
        ' colour picker is hidden, so the dialog never decides a column's text colour; that comes
        ' from the global style or an earlier local colour.
        MainForm.FontDialog1.ShowEffects = True
        MainForm.FontDialog1.ShowColor = False

        ' The Soundlist column is drawn by separate list controls, so its current font is read
        ' from the first list instead of from a grid cell style.
        If columnName = "Soundlist" Then
            MainForm.FontDialog1.Font = lstSoundlistArray(1).Font
        Else
            ' For other columns, row 1's cell style is treated as the column's current font. This
            ' expects the grid to have at least a row 1.
            MainForm.FontDialog1.Font = ChannelGrid.GetCellStyle(1, column).Font
        End If
        ' The cancel check comes before any style, flag or grid change and before BeginUpdate, so
        ' returning here leaves nothing half-applied.
        If MainForm.FontDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Each case follows the same order. First it sets the font on the column's style, then
        ' records that style's grid name in targetStyle. If this is the column's first local
        ' style, it copies fore, back and border colours from GlobalGridStyle. Last it sets the
        ' column's LocalStyleUsed flag. Case labels must match the header text exactly.
        Select Case columnName
            Case "Key"
                ColumnStyle_Key.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Key"
                ' Worked example for "Key": on the first call the flag is False, so the global
                ' colours are copied in and the flag becomes True. On a later call only the font
                ' is replaced, so any colour set locally in between is kept.
                If LocalStyleUsed_Key = False Then
                    ColumnStyle_Key.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Key.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Key.Border.Color = GlobalGridStyle.Border.Color
                End If
                ' The flag is set after the colour copy so that the copy happens only once per
                ' column, even on repeated font changes.
                LocalStyleUsed_Key = True
            Case "Info"
                ColumnStyle_Info.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Info"
                If LocalStyleUsed_Info = False Then
                    ColumnStyle_Info.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Info.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Info.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Info = True
            Case "Progress"
                ColumnStyle_Progress.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Progress"
                If LocalStyleUsed_Progress = False Then
                    ColumnStyle_Progress.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Progress.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Progress.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Progress = True
            Case "Level"
                ColumnStyle_Level.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Level"
                If LocalStyleUsed_Level = False Then
                    ColumnStyle_Level.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Level.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Level.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Level = True
            Case "Sound"
                ColumnStyle_Sound.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Sound"
                If LocalStyleUsed_Sound = False Then
                    ColumnStyle_Sound.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Sound.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Sound.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Sound = True
                ' Called after the Sound style's font is updated and before the grid loop below,
                ' which assigns the "ColumnStyle_SoundIsMissing" style to rows whose sound text is
                ' flagged.
                SetColumnStyle_SoundIsMissing()
            Case "Soundlist"
                ' All 64 list controls get the new font, using indices 1 to 64. Index 0 is not
                ' touched by this loop.
                For SoundlistIndex As Integer = 1 To 64
                    lstSoundlistArray(SoundlistIndex).Font = MainForm.FontDialog1.Font
                Next
                ' On the first local style for Soundlist, each list takes its fore and back
                ' colours from the global style. ColumnStyle_Soundlist receives only the border
                ' and back colours; its font and fore colour are left unchanged.
                If LocalStyleUsed_Soundlist = False Then
                    For SoundlistIndex As Integer = 1 To 64
                        lstSoundlistArray(SoundlistIndex).ForeColor = GlobalGridStyle.ForeColor
                        lstSoundlistArray(SoundlistIndex).BackColor = GlobalGridStyle.BackColor
                    Next
                    ColumnStyle_Soundlist.Border.Color = GlobalGridStyle.Border.Color
                    ColumnStyle_Soundlist.BackColor = GlobalGridStyle.BackColor
                End If
                LocalStyleUsed_Soundlist = True
                ' After restyling, the selection state is re-applied for the currently selected
                ' channel.
                SetSoundlistSelection(SelectedChannel)
                ' Returns before the grid loop. No grid cells change for Soundlist, and
                ' BeginUpdate was never called, so skipping EndUpdate leaves the grid balanced.
                Exit Sub
            Case "Time"
                ColumnStyle_Time.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Time"
                If LocalStyleUsed_Time = False Then
                    ColumnStyle_Time.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Time.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Time.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Time = True
            Case "Countdown"
                ColumnStyle_Countdown.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Countdown"
                If LocalStyleUsed_Countdown = False Then
                    ColumnStyle_Countdown.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Countdown.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Countdown.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Countdown = True
            Case "Length"
                ColumnStyle_Length.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Length"
                If LocalStyleUsed_Length = False Then
                    ColumnStyle_Length.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Length.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Length.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Length = True
            Case "Restart"
                ColumnStyle_Restart.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Restart"
                If LocalStyleUsed_Restart = False Then
                    ColumnStyle_Restart.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Restart.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Restart.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Restart = True
            Case "Loop"
                ColumnStyle_Loop.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Loop"
                If LocalStyleUsed_Loop = False Then
                    ColumnStyle_Loop.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Loop.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Loop.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Loop = True
            Case "Pause"
                ColumnStyle_Pause.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Pause"
                If LocalStyleUsed_Pause = False Then
                    ColumnStyle_Pause.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Pause.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Pause.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Pause = True
            Case "Hold"
                ColumnStyle_Hold.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Hold"
                If LocalStyleUsed_Hold = False Then
                    ColumnStyle_Hold.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Hold.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Hold.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Hold = True
            Case "Jump"
                ColumnStyle_Jump.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Jump"
                If LocalStyleUsed_Jump = False Then
                    ColumnStyle_Jump.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Jump.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Jump.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Jump = True
            Case "Auto"
                ColumnStyle_Auto.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Auto"
                If LocalStyleUsed_Auto = False Then
                    ColumnStyle_Auto.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Auto.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Auto.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Auto = True
            Case "Range Start"
                ColumnStyle_RangeStart.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_RangeStart"
                If LocalStyleUsed_RangeStart = False Then
                    ColumnStyle_RangeStart.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_RangeStart.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_RangeStart.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_RangeStart = True
            Case "Range End"
                ColumnStyle_RangeEnd.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_RangeEnd"
                If LocalStyleUsed_RangeEnd = False Then
                    ColumnStyle_RangeEnd.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_RangeEnd.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_RangeEnd.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_RangeEnd = True
            ' "Range", "Range Start" and "Range End" are separate exact matches, so each header
            ' keeps its own style and flag.
            Case "Range"
                ColumnStyle_Range.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Range"
                If LocalStyleUsed_Range = False Then
                    ColumnStyle_Range.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Range.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Range.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Range = True
            Case "Fade In"
                ColumnStyle_FadeIn.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_FadeIn"
                If LocalStyleUsed_FadeIn = False Then
                    ColumnStyle_FadeIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeIn.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_FadeIn = True
            Case "Fade In Curve"
                ColumnStyle_FadeInCurve.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_FadeInCurve"
                If LocalStyleUsed_FadeInCurve = False Then
                    ColumnStyle_FadeInCurve.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeInCurve.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeInCurve.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_FadeInCurve = True
            Case "Fade Out"
                ColumnStyle_FadeOut.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_FadeOut"
                If LocalStyleUsed_FadeOut = False Then
                    ColumnStyle_FadeOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeOut.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_FadeOut = True
            Case "Fade Out Curve"
                ColumnStyle_FadeOutCurve.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_FadeOutCurve"
                If LocalStyleUsed_FadeOutCurve = False Then
                    ColumnStyle_FadeOutCurve.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeOutCurve.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeOutCurve.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_FadeOutCurve = True
            Case "Fades"
                ColumnStyle_Fades.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Fades"
                If LocalStyleUsed_Fades = False Then
                    ColumnStyle_Fades.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Fades.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Fades.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Fades = True
            Case "Output"
                ColumnStyle_Output.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Output"
                If LocalStyleUsed_Output = False Then
                    ColumnStyle_Output.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Output.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Output.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Output = True
            ' The header name and the style name do not always match word for word. Here
            ' "Surround" maps to the SurroundSpeaker style and flag, so adding a column needs a
            ' matching case label, style, flag and targetStyle string.
            Case "Surround"
                ColumnStyle_SurroundSpeaker.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_SurroundSpeaker"
                If LocalStyleUsed_SurroundSpeaker = False Then
                    ColumnStyle_SurroundSpeaker.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_SurroundSpeaker.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_SurroundSpeaker.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_SurroundSpeaker = True
            Case "Volume"
                ColumnStyle_Volume.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Volume"
                If LocalStyleUsed_Volume = False Then
                    ColumnStyle_Volume.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Volume.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Volume.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Volume = True
            Case "Pan"
                ColumnStyle_Pan.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Pan"
                If LocalStyleUsed_Pan = False Then
                    ColumnStyle_Pan.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Pan.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Pan.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Pan = True
            Case "Varispeed"
                ColumnStyle_Varispeed.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Varispeed"
                If LocalStyleUsed_Varispeed = False Then
                    ColumnStyle_Varispeed.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Varispeed.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Varispeed.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Varispeed = True
            Case "Play Group"
                ColumnStyle_PlayGroup.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_PlayGroup"
                If LocalStyleUsed_PlayGroup = False Then
                    ColumnStyle_PlayGroup.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_PlayGroup.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_PlayGroup.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_PlayGroup = True
            Case "Stop Group"
                ColumnStyle_StopGroup.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_StopGroup"
                If LocalStyleUsed_StopGroup = False Then
                    ColumnStyle_StopGroup.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_StopGroup.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_StopGroup.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_StopGroup = True
            Case "Midi In"
                ColumnStyle_MidiIn.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MidiIn"
                If LocalStyleUsed_MidiIn = False Then
                    ColumnStyle_MidiIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiIn.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MidiIn = True
            Case "Midi In Channel"
                ColumnStyle_MidiInChannel.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MidiInChannel"
                If LocalStyleUsed_MidiInChannel = False Then
                    ColumnStyle_MidiInChannel.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiInChannel.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiInChannel.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MidiInChannel = True
            Case "Midi Out"
                ColumnStyle_MidiOut.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MidiOut"
                If LocalStyleUsed_MidiOut = False Then
                    ColumnStyle_MidiOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiOut.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MidiOut = True
            Case "Midi Out Channel"
                ColumnStyle_MidiOutChannel.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MidiOutChannel"
                If LocalStyleUsed_MidiOutChannel = False Then
                    ColumnStyle_MidiOutChannel.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiOutChannel.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiOutChannel.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MidiOutChannel = True
            ' As with the Range columns, "Midi" matches only that exact header, not "Midi In" or
            ' "Midi Out".
            Case "Midi"
                ColumnStyle_Midi.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_Midi"
                If LocalStyleUsed_Midi = False Then
                    ColumnStyle_Midi.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Midi.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Midi.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_Midi = True
            Case "GPIO In"
                ColumnStyle_GPIOIn.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_GPIOIn"
                If LocalStyleUsed_GPIOIn = False Then
                    ColumnStyle_GPIOIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIOIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIOIn.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_GPIOIn = True
            Case "GPIO Out"
                ColumnStyle_GPIOOut.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_GPIOOut"
                If LocalStyleUsed_GPIOOut = False Then
                    ColumnStyle_GPIOOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIOOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIOOut.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_GPIOOut = True
            Case "GPIO"
                ColumnStyle_GPIO.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_GPIO"
                If LocalStyleUsed_GPIO = False Then
                    ColumnStyle_GPIO.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIO.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIO.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_GPIO = True
            Case "MTC Start"
                ColumnStyle_MTCStartTime.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MTCStart"
                If LocalStyleUsed_MTCStartTime = False Then
                    ColumnStyle_MTCStartTime.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTCStartTime.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTCStartTime.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MTCStartTime = True
            Case "MTC Stop"
                ColumnStyle_MTCStopTime.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MTCStop"
                If LocalStyleUsed_MTCStopTime = False Then
                    ColumnStyle_MTCStopTime.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTCStopTime.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTCStopTime.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MTCStopTime = True
            ' The plain "MTC" header has its own style, separate from the MTC Start and MTC Stop
            ' columns above.
            Case "MTC"
                ColumnStyle_MTC.Font = MainForm.FontDialog1.Font
                targetStyle = "ColumnStyle_MTC"
                If LocalStyleUsed_MTC = False Then
                    ColumnStyle_MTC.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTC.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTC.Border.Color = GlobalGridStyle.Border.Color
                End If
                LocalStyleUsed_MTC = True
            ' Any header not listed above, for example a column added later without a case here,
            ' leaves every style and flag unchanged and returns before the grid is touched. The
            ' chosen font is discarded.
            Case Else
                Exit Sub
        End Select

        ' Suspends grid redrawing while up to 128 cell-style assignments are made (64 rows, plus a
        ' second one for flagged Sound rows). The matching EndUpdate sits after the errorhandler
        ' label, so it also runs when an error occurs inside the loop.
        ChannelGrid.BeginUpdate()
        ' Rows 1 to 64 are restyled; row 0 is not touched by this loop.
        For row As Integer = 1 To 64
            ' The style is attached by its name string, so the targetStyle set in the case must
            ' match the name of a style the grid already knows.
            ChannelGrid.SetCellStyle(row, ChannelGrid.Cols(columnName).Index, targetStyle)
            ' For the Sound column, each row first receives the normal Sound style and may then be
            ' overridden in the same pass.
            If targetStyle = "ColumnStyle_Sound" Then
                ' Convert.ToString turns an empty cell (Nothing) into an empty string, so blank
                ' rows skip the override instead of failing. For example, a row whose Sound cell
                ' reads "track (?)" ends up with ColumnStyle_SoundIsMissing, while "track" keeps
                ' ColumnStyle_Sound.
                If Convert.ToString(ChannelGrid.Item(row, "Sound")).Contains("(?)") Then
                    ChannelGrid.SetCellStyle(row, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
                End If
            End If
        Next
' Reached in two ways: by falling through after the loop, and by any runtime error raised after On
' Error was set. On both paths the routine ends here without passing the error to the caller.
errorhandler:
        ' Re-enables grid redrawing so that the restyled cells are painted in one pass.
        ChannelGrid.EndUpdate()

    End Sub
End Module
