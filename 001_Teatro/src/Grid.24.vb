' Writes per-channel values into ChannelGrid, where the row is the channel number and the column
' is found by its name, and manages the per-channel hosted list boxes in lstSoundlistArray,
' indexed 1 to 64. Text setters format their input before writing: volume in dB, pan as L/C/R,
' MIDI note codes as names, MTC frames as time strings. Boolean setters turn a flag into a cell
' checkbox state. The list boxes show each channel's file list from Presets.Preset_TempBuffer,
' with offline files marked by a " (?)" suffix. Set_Soundname and the DrawItem handler both check
' for that marker to style missing sounds. Mouse and key handlers start
' MainForm.HostedSoundlistTimer and record HostedSoundList_KeyPressTime.
#Region "  name spaces  "

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.CellStyle
Imports System.Windows.Forms
Imports System.Drawing
#End Region

Partial Module Grid

#Region "  datatypes and variables  "

#End Region

    ''' <summary>
    ''' Freezes the first freeze_limit visible columns, counting from column 1, and also freezes any
    ''' hidden columns that lie before them. Example: column 1 hidden, 2 visible, 3 hidden, 4
    ''' visible, limit 2 gives Frozen 2 after column 2 and Frozen 4 after column 4, then the loop
    ''' exits. If fewer visible columns exist than the limit, Frozen ends at the last visible column
    ''' found.
    ''' </summary>
    Public Sub FreezeColums(ByVal freeze_limit As Byte)
        Dim InvisCols As Int32 = 0
        Dim VisCols As Int32 = 0

        ' The requested limit is stored before the columns are scanned, so it keeps the caller's
        ' value even when fewer visible columns exist.
        ChannelGridFrozenColumns = freeze_limit

        If (freeze_limit = 0) Then
            ChannelGrid.Cols.Frozen = 0
        Else
            For c = 1 To ChannelGrid.Cols.Count - 1
                If ChannelGrid.Cols(c).Visible = False Then
                    InvisCols = InvisCols + 1
                End If

                If ChannelGrid.Cols(c).Visible = True Then
                    VisCols = VisCols + 1
                    ' Frozen is updated only when a visible column is reached, so hidden columns
                    ' after the last counted visible one are never frozen.
                    ChannelGrid.Cols.Frozen = InvisCols + VisCols
                End If

                If VisCols = freeze_limit Then
                    Exit For
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one of two fixed characters into the "Cue" cell. Zero and negative positions both
    ''' take the "6" branch.
    ''' </summary>
    Public Sub Set_CueIn(ByVal channel As Int16, ByVal position As Double)
        If position > 0 Then
            ChannelGrid.Item(channel, ChannelGrid.Cols.Item("Cue").Index) = "a"
        Else
            ChannelGrid.Item(channel, ChannelGrid.Cols.Item("Cue").Index) = "6"
        End If
    End Sub

    Public Sub Set_Soundname(ByVal channel As Short, ByVal soundname As String)
        ChannelGrid.Item(channel, "Sound") = soundname

        ' The "(?)" marker is the suffix FillHostedSoundlist appends to offline files, so a name
        ' taken from that list picks the missing-sound style.
        If soundname.Contains("(?)") Then
            ChannelGrid.SetCellStyle(channel, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
        Else
            ChannelGrid.SetCellStyle(channel, ChannelGrid.Cols("Sound").Index, "ColumnStyle_Sound")
        End If

    End Sub

    Public Sub Set_Info(ByVal channel As Short, ByVal info As String)
        ChannelGrid.Item(channel, "Info") = info
    End Sub

    Public Sub Set_Time(ByVal channel As Short, ByVal time As String)
        ChannelGrid.Item(channel, "Time") = time
    End Sub

    Public Sub Set_Countdown(ByVal channel As Short, ByVal countdown As String)
        ChannelGrid.Item(channel, "Countdown") = countdown
    End Sub

    Public Sub Set_Length(ByVal channel As Short, ByVal length As String)
        ChannelGrid.Item(channel, "Length") = length
    End Sub

    Public Sub Set_Progressbar(ByVal channel As Short, ByVal percent As String)
        ChannelGrid.Item(channel, "Progress") = percent
    End Sub

    ''' <summary>
    ''' Maps the flag to Checked or Unchecked on the column whose index is looked up by name. The
    ''' other boolean setters below follow the same pattern with their own column.
    ''' </summary>
    Public Sub Set_Restart(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Restart"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Restart"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Loop(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Loop"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Loop"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Pause(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Pause"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Pause"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Hold(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Hold"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Hold"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Jump(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Jump"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Jump"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Auto(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Auto"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Auto"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_RangeStart(ByVal channel As Short, ByVal time As String)
        ChannelGrid.Item(channel, "Range Start") = time
    End Sub

    Public Sub Set_RangeEnd(ByVal channel As Short, ByVal time As String)
        ChannelGrid.Item(channel, "Range End") = time
    End Sub

    Public Sub Set_Range(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Range"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Range"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_FadeIn(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Fade In") = value
    End Sub

    Public Sub Set_FadeOut(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Fade Out") = value
    End Sub

    Public Sub Set_FadeInCurve(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Fade In Curve") = value
    End Sub

    Public Sub Set_FadeOutCurve(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Fade Out Curve") = value
    End Sub

    Public Sub Set_Fades(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Fades"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Fades"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_Output(ByVal channel As Int16, ByVal outputname As String)
        ' Writes through the column's row indexer rather than Item. The device name is converted
        ' to its display form before it is shown.
        ChannelGrid.Cols("Output")(channel) = Main.ConvertDeviceNameToDisplayName(outputname)
    End Sub

    ''' <summary>
    ''' Indexes 0 to 3 name stereo speaker pairs and 4 to 11 name single mono speakers. Any other
    ''' index leaves speaker empty, so the cell is cleared.
    ''' </summary>
    Public Sub Set_SurroundSpeaker(ByVal channel As Int16, ByVal speaker_index As Int32)
        Dim speaker As String = ""

        Select Case speaker_index

            Case 0
                speaker = "Front (Stereo)"

            Case 1
                speaker = "Rear (Stereo)"

            Case 2
                speaker = "Center/LFE (Stereo)"

            Case 3
                speaker = "Rear Center (Stereo)"

            Case 4
                speaker = "Front-Left (Mono)"

            Case 5
                speaker = "Front-Right (Mono)"

            Case 6
                speaker = "Rear-Left (Mono)"

            Case 7
                speaker = "Rear-Right (Mono)"

            Case 8
                speaker = "Center (Mono)"

            Case 9
                speaker = "LFE/SUB (Mono)"

            Case 10
                speaker = "Rear Center-Left (Mono)"

            Case 11
                speaker = "Rear Center-Right (Mono)"
        End Select

        ChannelGrid.Item(channel, "Surround") = speaker
    End Sub

    Public Sub Set_Volume(ByVal channel As Short, ByVal volume As Single)
        ' Exactly -100 is shown as "inf." and any other value gets a dB suffix. Example: -6.5
        ' becomes "-6.5dB". The test is an exact floating-point comparison.
        If volume = -100 Then
            ChannelGrid.Item(channel, "Volume") = "inf."
        Else
            ChannelGrid.Item(channel, "Volume") = volume & "dB"
        End If
    End Sub

    ''' <summary>
    ''' Positive pan goes right and negative goes left, with the sign dropped. Example: 25 becomes
    ''' "R25", -30 becomes "L30" and 0 becomes "C". The three branches cover every integer.
    ''' </summary>
    Public Sub Set_Pan(ByVal channel As Short, ByVal pan As Int32)
        If pan > 0 Then
            ChannelGrid.Item(channel, "Pan") = "R" & pan
        ElseIf pan = 0 Then
            ChannelGrid.Item(channel, "Pan") = "C"
        ElseIf pan < 0 Then
            ChannelGrid.Item(channel, "Pan") = "L" & -pan
        End If
    End Sub

    Public Sub Set_VariSpeed(ByVal channel As Short, ByVal value As Int32)
        ' Example: 100 becomes "100%".
        ChannelGrid.Item(channel, "Varispeed") = (value & "%")
    End Sub

    Public Sub Set_PlayGroup(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Play Group") = value
    End Sub

    Public Sub Set_StopGroup(ByVal channel As Short, ByVal value As String)
        ChannelGrid.Item(channel, "Stop Group") = value
    End Sub

    Public Sub Set_MidiInNote(ByVal channel As Short, ByVal value As Byte)
        ' Code 255 shows "-", 200 shows "Matrix", 210 shows "AutoSel", and 0 to 127 show a note
        ' name. Any other byte matches no case and leaves the cell as it was.
        Select Case value
            Case 255
                ChannelGrid.Item(channel, "Midi In") = "-"
            Case 200
                ChannelGrid.Item(channel, "Midi In") = "Matrix"
            Case 210
                ChannelGrid.Item(channel, "Midi In") = "AutoSel"
            Case 0 To 127
                ChannelGrid.Item(channel, "Midi In") = Midi.MidiNoteString(value)
        End Select
    End Sub

    Public Sub Set_MidiInChannel(ByVal channel As Short, ByVal value As Byte)
        ' The channel byte is shown as raw digits with no offset applied.
        ChannelGrid.Item(channel, "Midi In Channel") = CStr(value)
    End Sub

    Public Sub Set_MidiOutNote(ByVal channel As Short, ByVal value As Byte)
        ' Same mapping as the input note, but only 255 and 200 are special here. Codes 128 to 254
        ' other than 200 leave the cell unchanged.
        Select Case value
            Case 255
                ChannelGrid.Item(channel, "Midi Out") = "-"

            Case 200
                ChannelGrid.Item(channel, "Midi Out") = "Matrix"

            Case 0 To 127
                ChannelGrid.Item(channel, "Midi Out") = Midi.MidiNoteString(value)
        End Select
    End Sub

    Public Sub Set_MidiOutChannel(ByVal channel As Short, ByVal value As Byte)
        ChannelGrid.Item(channel, "Midi Out Channel") = CStr(value)
    End Sub

    Public Sub Set_Midi(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Midi"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("Midi"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_MTCStartTime(ByVal channel As Short, ByVal value As Int32)
        ' The value is a frame count, and Midi.ConvertFramesToTimeString turns it into the
        ' displayed time.
        ChannelGrid.Item(channel, "MTC Start") = Midi.ConvertFramesToTimeString(value)
    End Sub

    Public Sub Set_MTCStopTime(ByVal channel As Short, ByVal value As Int32)
        ChannelGrid.Item(channel, "MTC Stop") = Midi.ConvertFramesToTimeString(value)
    End Sub

    Public Sub Set_MTC(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("MTC"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("MTC"), CheckEnum.Unchecked)
        End If
    End Sub

    Public Sub Set_GPIOIn(ByVal channel As Short, ByVal input As String)

    End Sub

    Public Sub Set_GPIOOut(ByVal channel As Short, ByVal output As String)

    End Sub

    Public Sub Set_GPIO(ByVal channel As Short, ByVal state As Boolean)
        If state = True Then
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("GPIO"), CheckEnum.Checked)
        Else
            ChannelGrid.SetCellCheck(channel, ChannelGrid.Cols.IndexOf("GPIO"), CheckEnum.Unchecked)
        End If
    End Sub

    ''' <summary>
    ''' fills the local soundlist of a hosted stage with sounds stored in channelsoundlist
    ''' </summary>
    ''' <param name="channel"></param>
    ''' <remarks></remarks>
    Public Sub FillHostedSoundlist(ByVal channel As Short)
        Dim i As Int32

        On Error GoTo Handler

        ' BeginUpdate holds back redraws while the list is rebuilt. Any runtime error jumps to
        ' Handler, which is also reached on normal completion, so EndUpdate and Refresh run either
        ' way.
        lstSoundlistArray(channel).BeginUpdate()
        lstSoundlistArray(channel).Items.Clear()

        ' Walks the channel's file list by index. Entries with an empty path are skipped, so a
        ' list position matches the file-list index only when no earlier entry is empty.
        For i = 0 To Presets.Preset_TempBuffer.ChannelFileListCount(channel) - 1
            If Not Presets.Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = "" Then
                If Presets.Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then
                    lstSoundlistArray(channel).Items.Add(Main.ExtractFilename(Presets.Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))
                Else
                    ' Offline files get the " (?)" suffix that the DrawItem handler and
                    ' Set_Soundname look for.
                    lstSoundlistArray(channel).Items.Add(Main.ExtractFilename(Presets.Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")
                End If
            End If
        Next

Handler:
        lstSoundlistArray(channel).EndUpdate()
        lstSoundlistArray(channel).Refresh()
    End Sub


    Public Sub AddEntryToHostedSoundlist(ByVal channel As Short, ByVal filename As String)
        lstSoundlistArray(channel).Items.Add(filename)
    End Sub

    ''' <summary>
    ''' Loops over channels 1 to 64, so element 0 of lstSoundlistArray is never touched.
    ''' </summary>
    Public Sub AddEntryToAllHostedSoundlists(ByVal filename As String)
        Dim ch As Int32

        For ch = 1 To 64
            lstSoundlistArray(ch).Items.Add(filename)
        Next
    End Sub

    Public Sub SelectHostedSoundlistEntry(ByVal channel As Int16, ByVal index As Integer)
        On Error GoTo Handler

        lstSoundlistArray(channel).BeginUpdate()

        ' The index must be below the item count in a non-empty list. An index of -1 passes this
        ' test and clears the selection.
        If index < lstSoundlistArray(channel).Items.Count And lstSoundlistArray(channel).Items.Count > 0 Then
            lstSoundlistArray(channel).SelectedIndex = index

            If index > 0 Then
                ' Scrolls so that one item above the selection stays visible. Example: index 5
                ' sets TopIndex 4. Index 0 is left alone, since TopIndex -1 is not set.
                lstSoundlistArray(channel).TopIndex = index - 1
            End If
        End If

Handler:
        ' Handler is also reached on normal completion, so the list is always unfrozen, refreshed
        ' and focused, even when the index was rejected.
        lstSoundlistArray(channel).EndUpdate()
        lstSoundlistArray(channel).Refresh()
        lstSoundlistArray(channel).Focus()

    End Sub

    Public Sub SetSoundlistSelection(ByVal channel As Short)
        Dim i As Int32

        On Error GoTo Handler

        ' First resets all 64 lists to the normal background, then highlights the chosen one.
        ' Reversing the order would let the reset overwrite the highlight.
        For i = 1 To 64
            ' The normal background comes from ColumnStyle_Soundlist when LocalStyleUsed_Soundlist
            ' is set, and from GlobalGridStyle otherwise. A color is assigned only when it differs
            ' from the current one.
            If LocalStyleUsed_Soundlist = True Then
                If Not lstSoundlistArray(i).BackColor = ColumnStyle_Soundlist.BackColor Then
                    lstSoundlistArray(i).BackColor = ColumnStyle_Soundlist.BackColor
                End If
            Else
                If Not lstSoundlistArray(i).BackColor = GlobalGridStyle.BackColor Then
                    lstSoundlistArray(i).BackColor = GlobalGridStyle.BackColor
                End If
            End If
        Next

        ' The selected channel's list takes the grid's highlight color, which matches the
        ' highlighted grid row.
        lstSoundlistArray(channel).BackColor = ChannelGrid.Styles.Highlight.BackColor

Handler:
    End Sub

    Public Sub SetSoundnameInHostedList(ByVal channel As Short, ByVal soundname As String, ByVal index As Integer)

        On Error GoTo Handler

        ' Replaces the text only when the index is within 0 to count-1. As a side effect, the
        ' replaced entry becomes the selected item.
        If lstSoundlistArray(channel).Items.Count > 0 And index <= lstSoundlistArray(channel).Items.Count - 1 Then
            lstSoundlistArray(channel).SelectedIndex = index
            lstSoundlistArray(channel).Items(lstSoundlistArray(channel).SelectedIndex) = soundname
        End If

Handler:
    End Sub

    Public Sub lstSoundlistArray_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub lstSoundlistArray_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error GoTo Handler

        Dim stage As Short

        ' Each hosted list box carries its channel number in Tag.
        stage = CType(DirectCast(sender, ListBox).Tag, Int16)

        ' Stores the list's SelectedIndex at mouse-down, and the MouseUp handler writes it back.
        ' The selection after a click is therefore the one captured here.
        HostedListboxSelectedIndex = DirectCast(sender, ListBox).SelectedIndex
        SelectedHostedListbox = DirectCast(sender, ListBox)

        ' Moves the grid's current column to the column under the mouse.
        ChannelGrid.Col = ChannelGrid.MouseCol

        If DirectCast(sender, ListBox).Items.Count > 0 Then

            ' Starts the shared 50 ms timer only if it is not already running, so repeated clicks
            ' do not restart it. The tick count below is refreshed on every click of a non-empty
            ' list.
            If MainForm.HostedSoundlistTimer.Enabled = False Then
                MainForm.HostedSoundlistTimer.Interval = 50
                MainForm.HostedSoundlistTimer.Enabled = True
                MainForm.HostedSoundlistTimer.Start()
            End If

            HostedSoundList_KeyPressTime = My.Computer.Clock.TickCount

        End If

        ' Selects the list's channel only when the grid row under the mouse differs from
        ' SelectedChannel.
        If ChannelGrid.MouseRow <> SelectedChannel Then
            Main.SelectChannel(stage)
        End If

        Exit Sub

Handler:

    End Sub

    Public Sub lstSoundlistArray_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error GoTo Handler

        Dim ch As Short

        ch = CType(DirectCast(sender, ListBox).Tag, Int16)

        ' Restores the index captured at mouse-down, then repaints so the restored selection is
        ' shown.
        DirectCast(sender, ListBox).SelectedIndex = HostedListboxSelectedIndex

        DirectCast(sender, ListBox).Refresh()

        Exit Sub


Handler:
    End Sub

    Private Sub lstSoundListArray_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        On Error GoTo Handler

        Dim SoundIsMissing As Boolean = False
        Dim itemtext As String

        ' An index of -1 means there is no item to draw, which happens for example in an empty
        ' list, so nothing is painted.
        If e.Index <> -1 Then
            If lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).Items.Count >= 0 Then

                itemtext = lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).Items.Item(e.Index).ToString

                ' Item height is reset to the list's font height on every draw, so items follow
                ' font changes.
                lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).ItemHeight = lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).Font.Height

                e.DrawBackground()

                ' Entries carrying the missing-file marker are drawn in red with a font built by
                ' Main.CreateFont, passing True as its fourth flag. Other entries use the item's
                ' own foreground color.
                If itemtext.Contains("(?)") Then
                    Dim missingfont As Font

                    missingfont = Main.CreateFont(e.Font.Name, e.Font.Size, e.Font.Bold, True, e.Font.Strikeout)

                    e.Graphics.DrawString(lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).Items.Item(e.Index).ToString, missingfont, Brushes.Red, e.Bounds)
                    ' The font and the brush are created for each item drawn, so each is disposed
                    ' right after use.
                    missingfont.Dispose()

                Else
                    Dim itembrush As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(lstSoundlistArray(CType(DirectCast(sender, System.Windows.Forms.ListBox).Tag, Int16)).Items.Item(e.Index).ToString, e.Font, itembrush, e.Bounds)
                    itembrush.Dispose()
                End If

                e.DrawFocusRectangle()

            End If

        End If
        Exit Sub

Handler:
        ' Logs the channel Tag and the error text instead of raising it.
        ClassDebugfile.WriteLine(True, "Exception in LSA_DrawItem: " & sender.Tag & "): " & ErrorToString())

    End Sub

    Private Sub lstSoundlistArray_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo Handler

        Dim ch As Short

        ' Records which hosted list box has the keyboard before the key is handled.
        SelectedHostedListbox = DirectCast(sender, ListBox)
        ch = CType(SelectedHostedListbox.Tag, Int16)

        ' Alt+Up and Alt+Down reorder the channel's sounds through SoundList.
        If e.Alt = True Then
            Select Case e.KeyCode
                Case Keys.Up ' move item up
                    SoundList.Move_Sound_Up(ch)
                Case Keys.Down
                    SoundList.Move_Sound_Down(ch)

            End Select

        Else
            Select Case e.KeyCode
                ' Plain Up and Down arrows start the shared timer and stamp the tick count, in the
                ' same way as a mouse-down.
                Case Keys.Up, Keys.Down
                    ' start timer

                    If MainForm.HostedSoundlistTimer.Enabled = False Then
                        MainForm.HostedSoundlistTimer.Interval = 50
                        MainForm.HostedSoundlistTimer.Enabled = True
                        MainForm.HostedSoundlistTimer.Start()
                    End If

                    HostedSoundList_KeyPressTime = My.Computer.Clock.TickCount
            End Select
        End If

        Exit Sub

Handler:

    End Sub


End Module
