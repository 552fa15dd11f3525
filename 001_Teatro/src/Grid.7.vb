Imports System.Math
Imports SkinSoft.VisualStyler
Imports Microsoft.Win32
Imports Teatro.Main
Partial Module Grid
    Public Sub SetGlobalGridStyle()
        ' Any failing statement is skipped and the next one runs. A column name missing from
        ' ChannelGrid.Cols, or a missing soundlist entry, loses only that one cell or property and
        ' not the whole pass. It also means EndUpdate at the end is always reached, so the grid is
        ' never left with repainting suspended.
        On Error Resume Next
        ' Repainting is held off because each row makes 41 SetCellStyle calls. With 100 channels,
        ' for example, that is 4100 calls that would otherwise each redraw the grid.
        ChannelGrid.BeginUpdate() 'start grid repaint
        ' Rows 1 to cMaxChannels are styled; row 0 is never touched here. The row number doubles
        ' as the channel number and as the index into lstSoundlistArray, so that array must reach
        ' index cMaxChannels.
        For lngRow As Integer = 1 To cMaxChannels 'loop all channels/rows
            ' Rows where IsNumberOdd is True take GlobalGridStyle and the rest take
            ' GlobalGridAlternatingStyle, so row 1 gets the base style, row 2 the alternating one,
            ' and so on down the list.
            If IsNumberOdd(lngRow) = True Then
                ' Each LocalStyleUsed flag that is True means that column keeps its own style, and
                ' this pass leaves its cells untouched. The style is passed by name, so the cell
                ' takes whatever grid style carries that name.
                If LocalStyleUsed_Key = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Key").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Info = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Info").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Progress = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Progress").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Level = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Level").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Sound = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Sound").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Soundlist = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Soundlist").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                ' The soundlist controls are separate controls, not grid cells, so they do not
                ' follow the cell style. Their font and colours are copied from the style object
                ' here. This happens even when LocalStyleUsed_Soundlist is True. Because BackColor
                ' and ForeColor are Color values, a later change to the style reaches these
                ' controls only when this routine runs again.
                lstSoundlistArray(lngRow).Font = GlobalGridStyle.Font
                lstSoundlistArray(lngRow).BackColor = GlobalGridStyle.BackColor
                lstSoundlistArray(lngRow).ForeColor = GlobalGridStyle.ForeColor
                If LocalStyleUsed_Time = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Time").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Countdown = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Countdown").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Length = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Length").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Restart = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Restart").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Loop = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Loop").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Pause = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Pause").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Hold = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Hold").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Jump = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Jump").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Auto = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Auto").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_RangeStart = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range Start").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_RangeEnd = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range End").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Range = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade In").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeInCurve = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade In Curve").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade Out").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeOutCurve = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade Out Curve").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Fades = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fades").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Output = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Output").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_SurroundSpeaker = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Surround").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Volume = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Volume").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Pan = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Pan").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Varispeed = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Varispeed").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_PlayGroup = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Play Group").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_StopGroup = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Stop Group").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi In").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiInChannel = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi In Channel").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi Out").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiOutChannel = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi Out Channel").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Midi = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIOIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO In").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIOOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO Out").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIO = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTCStartTime = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC Start").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTCStopTime = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC Stop").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTC = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC").Index, "GlobalGridStyle") 'set standard row style (applied to one cell in this case)
            Else
                ' This branch must list the same columns, flags and soundlist assignments as the
                ' odd-row branch above. A column added to only one branch gets styled on only
                ' every other row.
                If LocalStyleUsed_Key = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Key").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Info = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Info").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Progress = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Progress").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Level = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Level").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Sound = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Sound").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Soundlist = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Soundlist").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                lstSoundlistArray(lngRow).Font = GlobalGridAlternatingStyle.Font
                lstSoundlistArray(lngRow).BackColor = GlobalGridAlternatingStyle.BackColor
                lstSoundlistArray(lngRow).ForeColor = GlobalGridAlternatingStyle.ForeColor
                If LocalStyleUsed_Time = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Time").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Countdown = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Countdown").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Length = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Length").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Restart = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Restart").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Loop = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Loop").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Pause = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Pause").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Hold = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Hold").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Jump = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Jump").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Auto = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Auto").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_RangeStart = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range Start").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_RangeEnd = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range End").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Range = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Range").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade In").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeInCurve = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade In Curve").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade Out").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_FadeOutCurve = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fade Out Curve").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Fades = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Fades").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Output = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Output").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_SurroundSpeaker = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Surround").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Volume = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Volume").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Pan = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Pan").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Varispeed = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Varispeed").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_PlayGroup = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Play Group").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_StopGroup = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Stop Group").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi In").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiInChannel = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi In Channel").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi Out").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MidiOutChannel = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi Out Channel").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_Midi = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("Midi").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIOIn = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO In").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIOOut = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO Out").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_GPIO = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("GPIO").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTCStartTime = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC Start").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTCStopTime = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC Stop").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
                If LocalStyleUsed_MTC = False Then ChannelGrid.SetCellStyle(lngRow, ChannelGrid.Cols("MTC").Index, "GlobalGridAlternatingStyle") 'set standard row style (applied to one cell in this case)
            End If
        Next lngRow 'get next row/channel
        ' This runs after the loop so that whatever it sets for the selected channel's soundlist
        ' is not overwritten by the row colours just assigned above. It must stay after the loop
        ' and before EndUpdate.
        SetSoundlistSelection(SelectedChannel)
        ChannelGrid.EndUpdate() 'end grid repaint
    End Sub
    Public Sub ChangeRowHighlightColorDialog()
        ' ColorDialog1 is shared by all the colour pickers on MainForm, so each routine sets its
        ' own options before showing it rather than relying on what an earlier caller left.
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        ' The current colour is preloaded, so confirming the dialog without picking anything keeps
        ' the existing colour.
        MainForm.ColorDialog1.Color = ChannelGrid.Styles.Highlight.BackColor
        ' Only Cancel counts as no change; any other dialog result applies the chosen colour.
        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            ' The grid's Highlight style is edited in place. SetSoundlistSelection is then called
            ' so the selected channel's soundlist is set again after the colour change.
            ChannelGrid.Styles.Highlight.BackColor = MainForm.ColorDialog1.Color
            SetSoundlistSelection(SelectedChannel)
        End If
    End Sub
    Public Sub ChangeAlternatingRowsColorDialog()
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        MainForm.ColorDialog1.Color = GlobalGridAlternatingStyle.BackColor
        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            ' Only BackColor changes; font and ForeColor are kept. The full restyle is rerun so
            ' the soundlist controls, which hold copied colours, pick up the new background on the
            ' alternating rows.
            GlobalGridAlternatingStyle.BackColor = MainForm.ColorDialog1.Color
            SetGlobalGridStyle()
        End If
    End Sub
    Public Sub ChangeChannelSelectionColorDialog()
        MainForm.ColorDialog1.AllowFullOpen = True
        MainForm.ColorDialog1.AnyColor = True
        MainForm.ColorDialog1.FullOpen = True
        MainForm.ColorDialog1.Color = ChannelSelectionStyle.BackColor
        If MainForm.ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            ' Unlike the other two colour dialogs, no restyle call follows this change.
            ChannelSelectionStyle.BackColor = MainForm.ColorDialog1.Color
        End If
    End Sub
    Public Sub ChangeGlobalColumnHeaderFontDialog()
        MainForm.FontDialog1.AllowScriptChange = False
        MainForm.FontDialog1.FontMustExist = True
        MainForm.FontDialog1.ScriptsOnly = False
        MainForm.FontDialog1.ShowEffects = True
        ' Colour selection is hidden, so this dialog changes only the header font and never its
        ' colour. FontMustExist keeps the dialog from returning a font name that is not installed.
        MainForm.FontDialog1.ShowColor = False
        ' The dialog opens on the current header font, so confirming without changes reapplies the
        ' same font.
        MainForm.FontDialog1.Font = GlobalColumnHeaderStyle.Font
        If MainForm.FontDialog1.ShowDialog <> DialogResult.Cancel Then
            ' The new font is stored on the header style first; SetGlobalColumnHeaderStyle then
            ' applies it to the grid, so these two lines must stay in this order.
            GlobalColumnHeaderStyle.Font = MainForm.FontDialog1.Font
            SetGlobalColumnHeaderStyle()
        End If
    End Sub
End Module
