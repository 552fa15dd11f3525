' Puts the column styles of the channel grid back to the shared global grid style, either for one
' column or for all columns after the user confirms. ResetColumnStyle uses a column's name to pick
' that column's own CellStyle object. It copies the global colors, font and border color into it
' and clears the column's local-style flag. It then repaints the column's rows 1 to 64 with the
' alternating global styles. ResetAllColumnStyles asks first and then calls ResetColumnStyle for
' each column index in turn, and both work on module-wide state: ChannelGrid, GlobalGridStyle, the
' ColumnStyle_ objects and the LocalStyleUsed_ flags.
Imports System
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO.Ports
Imports System.Environment
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Themes
Imports C1.C1Zip
Imports WMPLib
Imports System.Xml.Serialization

Partial Module Grid

    ''' <summary>
    ''' Resets one column, given by its index in ChannelGrid.Cols. The index is only used to read
    ''' the column's Name, and the Name alone picks the branch. A name that matches no Case leaves
    ''' both the style objects and the grid cells untouched.
    ''' </summary>
    Public Sub ResetColumnStyle(ByVal column As Integer)

        ' Any runtime error jumps to the label at the end, so EndUpdate is still called and grid
        ' painting is not left suspended after BeginUpdate.
        On Error GoTo Exit_ResetColumnStyle

        ' Each branch below follows one pattern. ForeColor, BackColor, Font and Border.Color are
        ' copied from GlobalGridStyle into the column's style object, and the matching
        ' LocalStyleUsed_ flag is set to False to mark the column as using the global look again.
        Select Case ChannelGrid.Cols(column).Name
            Case "Key"
                ColumnStyle_Key.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Key.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Key.Font = GlobalGridStyle.Font
                ColumnStyle_Key.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Key = False
            Case "Info"
                ColumnStyle_Info.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Info.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Info.Font = GlobalGridStyle.Font
                ColumnStyle_Info.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Info = False
            Case "Progress"
                ColumnStyle_Progress.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Progress.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Progress.Font = GlobalGridStyle.Font
                ColumnStyle_Progress.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Progress = False
            Case "Level"
                ColumnStyle_Level.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Level.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Level.Font = GlobalGridStyle.Font
                ColumnStyle_Level.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Level = False
            Case "Sound"
                ColumnStyle_Sound.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Sound.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Sound.Font = GlobalGridStyle.Font
                ColumnStyle_Sound.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Sound = False
                ' Called only after the four properties of ColumnStyle_Sound have been reset. The
                ' row loop below then applies the style named "ColumnStyle_SoundIsMissing" to
                ' Sound cells whose text contains "(?)".
                SetColumnStyle_SoundIsMissing()
            Case "Soundlist"
                ' The Soundlist column has one entry in lstSoundlistArray for each index 1 to 64,
                ' the same range as the row loop below, so their colors and font are set directly
                ' on those entries. ColumnStyle_Soundlist itself only gets the border color and
                ' back color, not ForeColor or Font.
                For i As Integer = 1 To 64
                    lstSoundlistArray(i).ForeColor = GlobalGridStyle.ForeColor
                    lstSoundlistArray(i).BackColor = GlobalGridStyle.BackColor
                    lstSoundlistArray(i).Font = GlobalGridStyle.Font
                Next
                ColumnStyle_Soundlist.Border.Color = GlobalGridStyle.Border.Color
                ColumnStyle_Soundlist.BackColor = GlobalGridStyle.BackColor
                ' Runs after the loop has overwritten the colors of every list entry, so whatever
                ' it applies for SelectedChannel is not undone by that loop.
                SetSoundlistSelection(SelectedChannel)
                LocalStyleUsed_Soundlist = False
            Case "Time"
                ColumnStyle_Time.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Time.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Time.Font = GlobalGridStyle.Font
                ColumnStyle_Time.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Time = False
            Case "Countdown"
                ColumnStyle_Countdown.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Countdown.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Countdown.Font = GlobalGridStyle.Font
                ColumnStyle_Countdown.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Countdown = False
            Case "Length"
                ColumnStyle_Length.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Length.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Length.Font = GlobalGridStyle.Font
                ColumnStyle_Length.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Length = False
            Case "Restart"
                ColumnStyle_Restart.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Restart.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Restart.Font = GlobalGridStyle.Font
                ColumnStyle_Restart.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Restart = False
            Case "Loop"
                ColumnStyle_Loop.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Loop.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Loop.Font = GlobalGridStyle.Font
                ColumnStyle_Loop.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Loop = False
            Case "Pause"
                ColumnStyle_Pause.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Pause.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Pause.Font = GlobalGridStyle.Font
                ColumnStyle_Pause.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Pause = False
            Case "Hold"
                ColumnStyle_Hold.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Hold.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Hold.Font = GlobalGridStyle.Font
                ColumnStyle_Hold.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Hold = False
            Case "Jump"
                ColumnStyle_Jump.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Jump.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Jump.Font = GlobalGridStyle.Font
                ColumnStyle_Jump.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Jump = False
            Case "Auto"
                ColumnStyle_Auto.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Auto.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Auto.Font = GlobalGridStyle.Font
                ColumnStyle_Auto.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Auto = False
            Case "Range Start"
                ColumnStyle_RangeStart.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_RangeStart.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_RangeStart.Font = GlobalGridStyle.Font
                ColumnStyle_RangeStart.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_RangeStart = False
            Case "Range End"
                ColumnStyle_RangeEnd.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_RangeEnd.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_RangeEnd.Font = GlobalGridStyle.Font
                ColumnStyle_RangeEnd.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_RangeEnd = False
            Case "Range"
                ColumnStyle_Range.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Range.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Range.Font = GlobalGridStyle.Font
                ColumnStyle_Range.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Range = False
            Case "Fade In"
                ColumnStyle_FadeIn.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_FadeIn.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_FadeIn.Font = GlobalGridStyle.Font
                ColumnStyle_FadeIn.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_FadeIn = False
            Case "Fade In Curve"
                ColumnStyle_FadeInCurve.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_FadeInCurve.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_FadeInCurve.Font = GlobalGridStyle.Font
                ColumnStyle_FadeInCurve.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_FadeInCurve = False
            Case "Fade Out"
                ColumnStyle_FadeOut.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_FadeOut.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_FadeOut.Font = GlobalGridStyle.Font
                ColumnStyle_FadeOut.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_FadeOut = False
            Case "Fade Out Curve"
                ColumnStyle_FadeOutCurve.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_FadeOutCurve.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_FadeOutCurve.Font = GlobalGridStyle.Font
                ColumnStyle_FadeOutCurve.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_FadeOutCurve = False
            Case "Fades"
                ColumnStyle_Fades.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Fades.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Fades.Font = GlobalGridStyle.Font
                ColumnStyle_Fades.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Fades = False
            Case "Output"
                ColumnStyle_Output.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Output.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Output.Font = GlobalGridStyle.Font
                ColumnStyle_Output.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Output = False
            Case "Surround"
                ColumnStyle_SurroundSpeaker.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_SurroundSpeaker.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_SurroundSpeaker.Font = GlobalGridStyle.Font
                ColumnStyle_SurroundSpeaker.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_SurroundSpeaker = False
            Case "Volume"
                ColumnStyle_Volume.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Volume.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Volume.Font = GlobalGridStyle.Font
                ColumnStyle_Volume.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Volume = False
            Case "Pan"
                ColumnStyle_Pan.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Pan.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Pan.Font = GlobalGridStyle.Font
                ColumnStyle_Pan.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Pan = False
            Case "Varispeed"
                ColumnStyle_Varispeed.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Varispeed.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Varispeed.Font = GlobalGridStyle.Font
                ColumnStyle_Varispeed.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Varispeed = False
            Case "Play Group"
                ColumnStyle_PlayGroup.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_PlayGroup.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_PlayGroup.Font = GlobalGridStyle.Font
                ColumnStyle_PlayGroup.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_PlayGroup = False
            Case "Stop Group"
                ColumnStyle_StopGroup.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_StopGroup.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_StopGroup.Font = GlobalGridStyle.Font
                ColumnStyle_StopGroup.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_StopGroup = False
            Case "Midi In"
                ColumnStyle_MidiIn.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MidiIn.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MidiIn.Font = GlobalGridStyle.Font
                ColumnStyle_MidiIn.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MidiIn = False
            Case "Midi In Channel"
                ColumnStyle_MidiInChannel.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MidiInChannel.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MidiInChannel.Font = GlobalGridStyle.Font
                ColumnStyle_MidiInChannel.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MidiInChannel = False
            Case "Midi Out"
                ColumnStyle_MidiOut.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MidiOut.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MidiOut.Font = GlobalGridStyle.Font
                ColumnStyle_MidiOut.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MidiOut = False
            Case "Midi Out Channel"
                ColumnStyle_MidiOutChannel.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MidiOutChannel.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MidiOutChannel.Font = GlobalGridStyle.Font
                ColumnStyle_MidiOutChannel.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MidiOutChannel = False
            Case "Midi"
                ColumnStyle_Midi.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_Midi.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_Midi.Font = GlobalGridStyle.Font
                ColumnStyle_Midi.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_Midi = False
            Case "GPIO In"
                ColumnStyle_GPIOIn.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_GPIOIn.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_GPIOIn.Font = GlobalGridStyle.Font
                ColumnStyle_GPIOIn.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_GPIOIn = False
            Case "GPIO Out"
                ColumnStyle_GPIOOut.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_GPIOOut.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_GPIOOut.Font = GlobalGridStyle.Font
                ColumnStyle_GPIOOut.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_GPIOOut = False
            Case "GPIO"
                ColumnStyle_GPIO.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_GPIO.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_GPIO.Font = GlobalGridStyle.Font
                ColumnStyle_GPIO.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_GPIO = False
            Case "MTC Start"
                ColumnStyle_MTCStartTime.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MTCStartTime.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MTCStartTime.Font = GlobalGridStyle.Font
                ColumnStyle_MTCStartTime.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MTCStartTime = False
            Case "MTC Stop"
                ColumnStyle_MTCStopTime.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MTCStopTime.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MTCStopTime.Font = GlobalGridStyle.Font
                ColumnStyle_MTCStopTime.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MTCStopTime = False
            Case "MTC"
                ColumnStyle_MTC.ForeColor = GlobalGridStyle.ForeColor
                ColumnStyle_MTC.BackColor = GlobalGridStyle.BackColor
                ColumnStyle_MTC.Font = GlobalGridStyle.Font
                ColumnStyle_MTC.Border.Color = GlobalGridStyle.Border.Color
                LocalStyleUsed_MTC = False
            Case Else
                ' Leaves before BeginUpdate is called, so an unlisted column name changes nothing
                ' and needs no matching EndUpdate.
                Exit Sub
        End Select

        ' Suspends repainting while up to 64 cells receive new styles. EndUpdate at the label
        ' resumes it on both the normal path and the error path.
        ChannelGrid.BeginUpdate()

        ' Only rows 1 to 64 are restyled; row 0 is never touched by this loop.
        For i As Integer = 1 To 64
            ' Banding by row number: odd rows get "GlobalGridStyle" and even rows
            ' "GlobalGridAlternatingStyle". For example, rows 1 and 63 take the first and rows 2
            ' and 64 the second. The column is looked up again by its own name, which gives back
            ' the same index as column.
            If Main.IsNumberOdd(i) Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols(ChannelGrid.Cols(column).Name).Index, "GlobalGridStyle")
            Else
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols(ChannelGrid.Cols(column).Name).Index, "GlobalGridAlternatingStyle")
            End If
            ' This must follow the odd/even assignment, because it overrides the style just set.
            ' For example, row 3 gets GlobalGridStyle first and then ColumnStyle_SoundIsMissing if
            ' its text contains "(?)". A cell holding Nothing keeps the odd/even style and the
            ' loop goes on with the next row.
            If ChannelGrid.Cols(column).Name = "Sound" AndAlso ChannelGrid(i, "Sound") IsNot Nothing AndAlso ChannelGrid(i, "Sound").ToString.Contains("(?)") Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
            End If
        Next

' Reached both when the row loop finishes normally and from any error raised earlier in the Sub.
Exit_ResetColumnStyle:

        ChannelGrid.EndUpdate()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then resets every column. The per-column resets are independent, and
    ''' each one has its own BeginUpdate/EndUpdate pair.
    ''' </summary>
    Public Sub ResetAllColumnStyles()

        ' Starts as Cancel, so nothing is reset unless the dialog actually returns a different
        ' result.
        Dim Result As DialogResult = Windows.Forms.DialogResult.Cancel

        ' The English text is shown only when UILanguage is exactly "english"; any other value
        ' gets the German text, which says the same thing.
        If Main.UILanguage = "english" Then

            ' Button2, the Cancel button, is the default, so pressing Enter right away does not
            ' reset anything.
            Result = MessageBox.Show("This will set all local column fonts and colors to their default values.", "Local Column Style", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        Else
            Result = MessageBox.Show("Alle lokalen Spalten Fonts und Farben werden auf die Standardwerte zurück gesetzt.", "Lokaler Spalten Stil", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        End If

        ' With OKCancel buttons, OK is the only result that differs from Cancel, so the reset runs
        ' only after an explicit OK.
        If Result <> Windows.Forms.DialogResult.Cancel Then
            ' Every index from 0 to Count - 1 is passed without filtering, because
            ' ResetColumnStyle itself skips columns whose names match no Case. For example, with
            ' 40 columns ResetColumnStyle runs 40 times but repaints only the columns with listed
            ' names.
            For i As Integer = 0 To ChannelGrid.Cols.Count - 1
                ResetColumnStyle(i)
            Next
        End If

    End Sub

End Module
