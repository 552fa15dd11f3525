' Saves the look of the channel grid to a plain-text layout file so that it can be restored later.
' A single routine reads module-level state directly and writes it one value per line: the grid's
' columns and row height, the frozen column count, indicator colors, and the global and per-column
' style objects with their in-use flags. The values sit under "~ [...]" marker lines, after a
' format identifier line, and the file ends with a bare "~". System.IO supplies the FileStream and
' StreamWriter used for output. Every write shares one error path, a cleanup label that closes
' both streams and shows an English or German message only when an error occurred.
Imports System.IO

Partial Module Grid

    '************************************************************* Functions

#Region "Save and Load Grid Layout"

    ' --------------------------------------------- Save Grid Layout
    Public Sub Save_ChannelGridView_Format_4_7(ByVal filename As String)
        ' Writes the grid layout as plain text, one value per line, in a fixed order that must be
        ' read back in the same order. Adding, removing or reordering any WriteLine changes the
        ' format. With On Error GoTo out, any runtime error skips every remaining write and jumps
        ' to the close-up at out. After the close-up an error message is shown, and the file can
        ' end after any line.
        On Error GoTo out
        ' FileMode.CreateNew makes the constructor throw if a file with this name already exists,
        ' so the target path must not exist yet. In that case control jumps straight to out with
        ' myfile and fs still Nothing, nothing is written, and the error message is shown.
        Dim myfile As New FileStream(filename, FileMode.CreateNew, FileAccess.Write)
        ' The StreamWriter buffers its output, so lines reach the disk only when it flushes or is
        ' closed at out. It uses the default UTF-8 encoding, which means font names with non-ASCII
        ' characters are written as multi-byte sequences.
        Dim fs As New StreamWriter(myfile)
        ' Column index for the loop below. It is declared here, at procedure scope, like fs and
        ' myfile, so the cleanup code at out can still see those two streams after a jump.
        Dim ci As Integer

        ' file format identifier
        fs.WriteLine("{Teatro ChannelGrid Layout Fileformat 4.7}")

        ' content
        For ci = 0 To ChannelGrid.Cols.Count - 1
            ' Each column adds exactly three lines (name, visibility, width), and no column count
            ' is written. The column block therefore ends only at the "~ [Row Height]" marker. A
            ' column name that contained a line break would shift every line after it.
            fs.WriteLine(ChannelGrid.Cols(ci).Name)
            ' Multiplying the Boolean by 1 turns it into a number, because VB converts True to -1
            ' and False to 0. A visible column is written as "-1" and a hidden one as "0", never
            ' as "True" or "False".
            fs.WriteLine((ChannelGrid.Cols(ci).Visible * 1).ToString)
            fs.WriteLine(ChannelGrid.Cols(ci).Width.ToString)
        Next
        fs.WriteLine("~ [Row Height]")
        ' Only the height of row 1 is stored, as a single value that stands for every row. Rows
        ' with other heights are not recorded.
        fs.WriteLine(ChannelGrid.Rows(1).Height.ToString)

        fs.WriteLine("~ [Frozen Columns]")
        ' CStr writes the frozen column count as plain decimal text on its own line.
        fs.WriteLine(CStr(ChannelGridFrozenColumns))

        fs.WriteLine("~ [Play Status Indicator Colors]")
        ' ToArgb packs alpha, red, green and blue into one signed 32-bit integer. Because a fully
        ' opaque color has alpha 255, its top bit is set and the value is negative: opaque red is
        ' &HFFFF0000, written as "-65536". The three indicator colors follow in the fixed order
        ' play, pause, end.
        fs.WriteLine(ChannelPlayIndicatorColor.ToArgb.ToString)
        fs.WriteLine(ChannelPauseIndicatorColor.ToArgb.ToString)
        fs.WriteLine(ChannelEndIndicatorColor.ToArgb.ToString)

        'General Style
        fs.WriteLine("~ [Global Grid Style]")
        ' Only the font name is written, not the family object, so the font is identified solely
        ' by this text.
        fs.WriteLine(GlobalGridStyle.Font.Name)
        ' Font.Size is a Single, and CInt rounds it to an Integer using banker's rounding, so
        ' fractional sizes are lost. For example, 10.5 is written as "10" and 11.5 as "12".
        fs.WriteLine(CInt(GlobalGridStyle.Font.Size).ToString)
        ' FontStyle is a flags enum and is written as its combined integer value. Bold is 1,
        ' Italic 2, Underline 4 and Strikeout 8, so bold italic becomes "3" and regular text "0".
        fs.WriteLine(CInt(GlobalGridStyle.Font.Style).ToString)
        fs.WriteLine(GlobalGridStyle.ForeColor.ToArgb.ToString)
        fs.WriteLine(GlobalGridStyle.BackColor.ToArgb.ToString)
        ' The two global cell styles each take six values, ending with the border color. The
        ' header styles further down take only five.
        fs.WriteLine(GlobalGridStyle.Border.Color.ToArgb.ToString)
        fs.WriteLine("~ [Global Grid Alternating Style]")
        fs.WriteLine(GlobalGridAlternatingStyle.Font.Name)
        fs.WriteLine(CInt(GlobalGridAlternatingStyle.Font.Size).ToString)
        fs.WriteLine(CInt(GlobalGridAlternatingStyle.Font.Style).ToString)
        fs.WriteLine(GlobalGridAlternatingStyle.ForeColor.ToArgb.ToString)
        fs.WriteLine(GlobalGridAlternatingStyle.BackColor.ToArgb.ToString)
        fs.WriteLine(GlobalGridAlternatingStyle.Border.Color.ToArgb.ToString)
        ' This block has no border color line: it is only five values long, so a reader must not
        ' expect six here.
        fs.WriteLine("~ [Global Column Header Style]")
        fs.WriteLine(GlobalColumnHeaderStyle.Font.Name)
        fs.WriteLine(CInt(GlobalColumnHeaderStyle.Font.Size).ToString)
        fs.WriteLine(CInt(GlobalColumnHeaderStyle.Font.Style).ToString)
        fs.WriteLine(GlobalColumnHeaderStyle.ForeColor.ToArgb.ToString)
        fs.WriteLine(GlobalColumnHeaderStyle.BackColor.ToArgb.ToString)

        ' The marker says row header, but the values come from ChannelNumberStopStyle. Like the
        ' column header block, this block has five values and no border color.
        fs.WriteLine("~ [Global Row Header Style]")
        fs.WriteLine(ChannelNumberStopStyle.Font.Name)
        fs.WriteLine(CInt(ChannelNumberStopStyle.Font.Size).ToString)
        fs.WriteLine(CInt(ChannelNumberStopStyle.Font.Style).ToString)
        fs.WriteLine(ChannelNumberStopStyle.ForeColor.ToArgb.ToString)
        fs.WriteLine(ChannelNumberStopStyle.BackColor.ToArgb.ToString)

        fs.WriteLine("~ [Channel Selection Color]")
        ' A single back color only: no font, fore color or border is stored for the selection
        ' style.
        fs.WriteLine(ChannelSelectionStyle.BackColor.ToArgb.ToString)
        fs.WriteLine("~ [Row Highlight Color]")
        ' Unlike the other colors, this one is read from the grid's own Styles.Highlight, so it
        ' reflects whatever highlight the grid currently uses rather than a module-level style
        ' variable.
        fs.WriteLine(ChannelGrid.Styles.Highlight.BackColor.ToArgb.ToString)

        ' Local Column Styles
        fs.WriteLine("~ [Local Column Style - Key]")
        fs.WriteLine(ColumnStyle_Key.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Key.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Key.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Key.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Key.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Key.Border.Color.ToArgb.ToString)
        ' The in-use flag is multiplied by 1 so that, if it is a Boolean, it is stored as "-1" or
        ' "0", in the same way as column visibility.
        fs.WriteLine((LocalStyleUsed_Key * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Info]")
        fs.WriteLine(ColumnStyle_Info.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Info.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Info.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Info.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Info.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Info.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Info * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Progress]")
        fs.WriteLine(ColumnStyle_Progress.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Progress.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Progress.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Progress.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Progress.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Progress.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Progress * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Level]")
        fs.WriteLine(ColumnStyle_Level.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Level.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Level.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Level.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Level.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Level.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Level * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Sound]")
        fs.WriteLine(ColumnStyle_Sound.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Sound.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Sound.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Sound.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Sound.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Sound.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Sound * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Soundlist]")
        ' In this block the font and fore color come from element 1 of lstSoundlistArray, not from
        ' a ColumnStyle object. Changing the font in ColumnStyle_Soundlist alone therefore does
        ' not change what is saved here.
        fs.WriteLine(lstSoundlistArray(1).Font.Name)
        fs.WriteLine(CInt(lstSoundlistArray(1).Font.Size).ToString)
        fs.WriteLine(CInt(lstSoundlistArray(1).Font.Style).ToString)
        fs.WriteLine(lstSoundlistArray(1).ForeColor.ToArgb.ToString)
        ' Only the back color in this block is taken from ColumnStyle_Soundlist.
        fs.WriteLine(ColumnStyle_Soundlist.BackColor.ToArgb.ToString)
        ' The border color and the in-use flag in this block repeat the values of the Sound style,
        ' so the Soundlist block always carries the same border and flag as the Sound block above
        ' it.
        fs.WriteLine(ColumnStyle_Sound.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Sound * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Time]")
        fs.WriteLine(ColumnStyle_Time.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Time.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Time.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Time.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Time.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Time.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Time * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Countdown]")
        fs.WriteLine(ColumnStyle_Countdown.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Countdown.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Countdown.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Countdown.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Countdown.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Countdown.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Countdown * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Length]")
        fs.WriteLine(ColumnStyle_Length.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Length.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Length.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Length.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Length.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Length.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Length * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Restart]")
        fs.WriteLine(ColumnStyle_Restart.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Restart.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Restart.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Restart.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Restart.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Restart.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Restart * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Loop]")
        fs.WriteLine(ColumnStyle_Loop.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Loop.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Loop.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Loop.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Loop.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Loop.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Loop * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Pause]")
        fs.WriteLine(ColumnStyle_Pause.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Pause.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Pause.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Pause.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Pause.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Pause.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Pause * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Hold]")
        fs.WriteLine(ColumnStyle_Hold.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Hold.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Hold.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Hold.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Hold.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Hold.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Hold * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Jump]")
        fs.WriteLine(ColumnStyle_Jump.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Jump.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Jump.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Jump.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Jump.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Jump.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Jump * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Auto]")
        fs.WriteLine(ColumnStyle_Auto.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Auto.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Auto.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Auto.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Auto.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Auto.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Auto * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Range Start]")
        fs.WriteLine(ColumnStyle_RangeStart.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_RangeStart.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_RangeStart.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_RangeStart.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_RangeStart.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_RangeStart.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_RangeStart * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Range End]")
        fs.WriteLine(ColumnStyle_RangeEnd.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_RangeEnd.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_RangeEnd.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_RangeEnd.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_RangeEnd.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_RangeEnd.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_RangeEnd * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Range]")
        fs.WriteLine(ColumnStyle_Range.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Range.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Range.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Range.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Range.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Range.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Range * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Fade In]")
        fs.WriteLine(ColumnStyle_FadeIn.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_FadeIn.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_FadeIn.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_FadeIn.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeIn.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeIn.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_FadeIn * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Fade In Curve]")
        fs.WriteLine(ColumnStyle_FadeInCurve.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_FadeInCurve.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_FadeInCurve.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_FadeInCurve.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeInCurve.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeInCurve.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_FadeInCurve * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Fade Out]")
        fs.WriteLine(ColumnStyle_FadeOut.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_FadeOut.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_FadeOut.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_FadeOut.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeOut.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeOut.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_FadeOut * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Fade Out Curve]")
        fs.WriteLine(ColumnStyle_FadeOutCurve.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_FadeOutCurve.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_FadeOutCurve.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_FadeOutCurve.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeOutCurve.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_FadeOutCurve.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_FadeOutCurve * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Fades]")
        fs.WriteLine(ColumnStyle_Fades.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Fades.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Fades.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Fades.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Fades.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Fades.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Fades * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Output]")
        fs.WriteLine(ColumnStyle_Output.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Output.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Output.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Output.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Output.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Output.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Output * 1).ToString)

        ' The marker text says "Surround", while the values come from ColumnStyle_SurroundSpeaker
        ' and LocalStyleUsed_SurroundSpeaker.
        fs.WriteLine("~ [Local Column Style - Surround]")
        fs.WriteLine(ColumnStyle_SurroundSpeaker.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_SurroundSpeaker.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_SurroundSpeaker.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_SurroundSpeaker.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_SurroundSpeaker.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_SurroundSpeaker.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_SurroundSpeaker * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Volume]")
        fs.WriteLine(ColumnStyle_Volume.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Volume.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Volume.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Volume.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Volume.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Volume.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Volume * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Pan]")
        fs.WriteLine(ColumnStyle_Pan.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Pan.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Pan.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Pan.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Pan.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Pan.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Pan * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Varispeed]")
        fs.WriteLine(ColumnStyle_Varispeed.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Varispeed.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Varispeed.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Varispeed.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Varispeed.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Varispeed.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Varispeed * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Play Group]")
        fs.WriteLine(ColumnStyle_PlayGroup.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_PlayGroup.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_PlayGroup.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_PlayGroup.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_PlayGroup.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_PlayGroup.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_PlayGroup * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Stop Group]")
        fs.WriteLine(ColumnStyle_StopGroup.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_StopGroup.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_StopGroup.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_StopGroup.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_StopGroup.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_StopGroup.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_StopGroup * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Midi In]")
        fs.WriteLine(ColumnStyle_MidiIn.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MidiIn.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MidiIn.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MidiIn.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiIn.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiIn.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MidiIn * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Midi In Channel]")
        fs.WriteLine(ColumnStyle_MidiInChannel.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MidiInChannel.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MidiInChannel.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MidiInChannel.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiInChannel.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiInChannel.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MidiInChannel * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Midi Out]")
        fs.WriteLine(ColumnStyle_MidiOut.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MidiOut.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MidiOut.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MidiOut.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiOut.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiOut.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MidiOut * 1).ToString)

        fs.WriteLine("~ [Local Column Style - Midi Out Channel]")
        fs.WriteLine(ColumnStyle_MidiOutChannel.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MidiOutChannel.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MidiOutChannel.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MidiOutChannel.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiOutChannel.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MidiOutChannel.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MidiOutChannel * 1).ToString)

        ' The Midi block follows its four more specific MIDI blocks. The GPIO and MTC groups below
        ' use the same order, with the specific blocks first and the general block last.
        fs.WriteLine("~ [Local Column Style - Midi]")
        fs.WriteLine(ColumnStyle_Midi.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_Midi.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_Midi.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_Midi.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Midi.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_Midi.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_Midi * 1).ToString)

        fs.WriteLine("~ [Local Column Style - GPIO In]")
        fs.WriteLine(ColumnStyle_GPIOIn.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_GPIOIn.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_GPIOIn.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_GPIOIn.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIOIn.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIOIn.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_GPIOIn * 1).ToString)

        fs.WriteLine("~ [Local Column Style - GPIO Out]")
        fs.WriteLine(ColumnStyle_GPIOOut.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_GPIOOut.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_GPIOOut.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_GPIOOut.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIOOut.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIOOut.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_GPIOOut * 1).ToString)

        fs.WriteLine("~ [Local Column Style - GPIO]")
        fs.WriteLine(ColumnStyle_GPIO.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_GPIO.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_GPIO.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_GPIO.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIO.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_GPIO.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_GPIO * 1).ToString)

        ' The MTC start and stop blocks read from the ...StartTime and ...StopTime style
        ' variables, although their markers omit "Time".
        fs.WriteLine("~ [Local Column Style - MTC Start]")
        fs.WriteLine(ColumnStyle_MTCStartTime.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MTCStartTime.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MTCStartTime.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MTCStartTime.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTCStartTime.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTCStartTime.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MTCStartTime * 1).ToString)

        fs.WriteLine("~ [Local Column Style - MTC Stop]")
        fs.WriteLine(ColumnStyle_MTCStopTime.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MTCStopTime.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MTCStopTime.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MTCStopTime.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTCStopTime.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTCStopTime.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MTCStopTime * 1).ToString)

        fs.WriteLine("~ [Local Column Style - MTC]")
        fs.WriteLine(ColumnStyle_MTC.Font.Name)
        fs.WriteLine(CInt(ColumnStyle_MTC.Font.Size).ToString)
        fs.WriteLine(CInt(ColumnStyle_MTC.Font.Style).ToString)
        fs.WriteLine(ColumnStyle_MTC.ForeColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTC.BackColor.ToArgb.ToString)
        fs.WriteLine(ColumnStyle_MTC.Border.Color.ToArgb.ToString)
        fs.WriteLine((LocalStyleUsed_MTC * 1).ToString)

        ' A lone "~" marks the end of the data. On a normal run it is the last line in the file,
        ' but after an error the file can stop earlier without it.
        fs.WriteLine("~")

' Reached in two ways: by falling through after the last write, or by the On Error jump from any
' failing statement above. The same cleanup therefore runs on both paths.
out:
        If fs IsNot Nothing Then fs.Close()
        ' The FileStream is closed separately so that its handle is also released when it was
        ' opened but the StreamWriter constructor then failed. Closing and disposing a stream that
        ' the writer has already closed does not raise an error.
        If myfile IsNot Nothing Then
            myfile.Close()
            myfile.Dispose()
        End If
        ' Err.Number is nonzero only when execution arrived here through the error handler. A run
        ' that completes every write falls through with 0 and shows no message.
        If Err.Number <> 0 Then
            ' The language is chosen by an exact string comparison against "english". Any other
            ' value of UILanguage, including an empty one, gets the German message.
            If UILanguage = "english" Then
                MessageBox.Show("Error while saving the channel layout file!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Fehler beim Speichern der Kanal Layout Datei!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub
#End Region

End Module
