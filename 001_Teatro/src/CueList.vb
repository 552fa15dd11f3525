' Edits and fires a cue list of 20 entries per channel, shown in a Syncfusion grid. Each entry
' holds an active flag, a time, a function (MIDI Note, MIDI Program, GPO or Control), up to three
' parameters and an auto cue option. The grid mirrors the Preset_TempBuffer.ChannelCueList_*
' arrays for SelectedChannel: grid handlers write edits into the buffer, and the Populate methods
' write the buffer back into the grid. Every change to an entry's time or active flag is passed on
' to the ADJS cue point calls and, when the audio editor is open in Range mode, to its markers.
' Channel index 0 of the buffer serves as the copy buffer. Trigger_CueList_Events sends an entry's
' configured MIDI, GPO or play/stop action, and SwitchAutoOffEvents later switches off the ones
' set to "auto off".
Imports System.Linq.Enumerable
Imports System.Collections.Specialized
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
''' <summary>
''' The form is hidden instead of closed, so one instance keeps its field values, its filled choice
''' lists and its grid contents between showings.
''' </summary>
Public Class CueList
    ' Declarations for SfCueListGrid
    Dim RowHeader As Integer = 0
    ''' <summary>
    ''' Row 0 is the grid's column header row and column 0 is its row header column. Cue rows are 1
    ''' to 20, so a grid row number is used directly as the cue list index into the buffer arrays.
    ''' </summary>
    Dim ColumnHeader As Integer = 0
    ''' <summary>
    ''' Columns 1 to 7 are matched by these variables in every Select Case of the grid handlers, so
    ''' a change in column order only needs new values here.
    ''' </summary>
    Dim ActiveColumn As Integer = 1
    Dim TimecodeColumn As Integer = 2
    Dim FunctionColumn As Integer = 3
    Dim Parameter1Column As Integer = 4
    Dim Parameter2Column As Integer = 5
    Dim Parameter3Column As Integer = 6
    Dim AutoCueColumn As Integer = 7
    ''' <summary>
    ''' The cue row the context menu acts on. MouseDown sets it for any row above 0, and
    ''' Initialize_SfCueListGrid starts it at 1.
    ''' </summary>
    Dim SfGridCuelist_Selected_Row As Integer
    ''' <summary>
    ''' The row whose header is currently highlighted, kept so SfCuelistGrid_Mark_Channel can
    ''' restore its colours before it marks another row.
    ''' </summary>
    Dim SfGridCuelist_Previous_Row_Selection As Integer
    ''' <summary>
    ''' Holds the text a cell had when activation began. CurrentCellCloseDropDown writes it back
    ''' when a drop-down closes without a choice.
    ''' </summary>
    Dim SfGridCuelist_Original_Cell_Text As String = ""
    ''' <summary>
    ''' Styles are taken from the grid model for each cell as it is activated. Their ChoiceList
    ''' decides which list that cell's drop-down offers.
    ''' </summary>
    Dim SfGridCuelist_Functions_Style As GridStyleInfo
    Dim SfGridCuelist_Parameter_1_Style As GridStyleInfo
    Dim SfGridCuelist_Parameter_2_Style As GridStyleInfo
    Dim SfGridCuelist_Parameter_3_Style As GridStyleInfo
    Dim SfGridCuelist_AutoCueOptions_Style As GridStyleInfo
    ''' <summary>
    ''' These choice lists are filled once by Create_SfCombo_Lists. Their strings are the values
    ''' stored in the buffer, and Trigger_CueList_Events, SwitchAutoOffEvents and
    ''' AutoCopySoundEndTCToTimeField match or parse them literally. Renaming an entry here
    ''' therefore changes what those methods recognise.
    ''' </summary>
    Dim SfGridCuelist_Functions As New StringCollection
    Dim SfGridCuelist_MidiOutChannel As New StringCollection
    Dim SfGridCuelist_MidiOutNotes As New StringCollection
    Dim SfGridCuelist_MidiOutProgram As New StringCollection
    Dim SfGridCuelist_MidiOutFunctions As New StringCollection
    Dim SfGridCuelist_GPODevice As New StringCollection
    Dim SfGridCuelist_GPOLine As New StringCollection
    Dim SfGridCuelist_GPOFunctions As New StringCollection
    Dim SfGridCuelist_ControlChannel As New StringCollection
    Dim SfGridCuelist_ControlFunction As New StringCollection
    ''' <summary>
    ''' Holds "-", "End of Sound" and "EoS -1 sec." to "EoS -20 sec.", which makes 22 options that
    ''' AutoCopySoundEndTCToTimeField turns into millisecond offsets.
    ''' </summary>
    Dim SfGridCuelist_AutoCueOptions As New StringCollection

    ' Initialization of the Form
    Private Sub CueList_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Centres the form over MainForm. For example, with MainForm.Top 100, MainForm.Height 800
        ' and this form 400 high, Top = 100 + 400 - 200 = 300. The division yields a Double, which
        ' is converted back to Integer on assignment.
        Me.Top = MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2)
        Me.Left = MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2)
        ' The choice lists must exist before any cell is activated, because the activating handler
        ' assigns them as ChoiceList. Create_SfCombo_Lists appends with AddRange and Add, so a
        ' second call would duplicate every entry.
        Create_SfCombo_Lists()
        Initialize_SfCueListGrid()
    End Sub

    ' Check if form can be closed
    Private Sub CueList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Removes cue list markers 1 to 20 while the audio editor is visible. The close is then
        ' cancelled and the form only hidden, so the instance and its grid state survive and it
        ' can be shown again.
        If AudioEditor.Visible Then
            For Cuelist_Index_No As Short = 1 To 20
                AudioEditor.RemoveCueListMarker(Cuelist_Index_No)
            Next
        End If
        Me.Hide()
        e.Cancel = True
    End Sub

    ' Handle shortcuts
    Private Sub CueList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each key goes to the main form's handler first, so its shortcuts also work while this
        ' window has focus. Ctrl+R then opens the Range Editor. Modifiers must equal Keys.Control
        ' exactly, so Ctrl+Shift+R does not match.
        MainForm.MainForm_KeyDown(sender, e)
        Select Case e.Modifiers
            Case Keys.Control
                Select Case e.KeyCode
                    Case Keys.R
                        ' Open Range Editor
                        Menu_RangeEditor(sender, e)
                End Select
        End Select
    End Sub

    Private Sub CueList_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Key releases are forwarded too, so the main form receives KeyUp events that match the
        ' KeyDown events forwarded above.
        MainForm.MainForm_KeyUp(sender, e)
    End Sub

    ' Event Handler for the Close Button
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Does the same marker cleanup as FormClosing, then hides the form.
        If AudioEditor.Visible Then
            For Cuelist_Index_No As Short = 1 To 20
                AudioEditor.RemoveCueListMarker(Cuelist_Index_No)
            Next
        End If
        Me.Hide()
    End Sub

    ' === HScrollBar Handler ===
    ' Selects the channel and displays the values of that channel.
    Private Sub hscCueListChannelNumber_ValueChanged(sender As Object, e As EventArgs) Handles hscCueListChannelNumber.ValueChanged
        ' Acts only when the bar value differs from SelectedChannel, so a value change to the
        ' channel already selected does nothing. After SelectChannel, the audio editor channel is
        ' set to the same number, which the Range Editor marker methods compare against.
        If SelectedChannel <> hscCueListChannelNumber.Value Then
            SelectChannel(hscCueListChannelNumber.Value)
            SelectedAudioEditorChannel = SelectedChannel
        End If
    End Sub

    ' == Context Menu Handler ==

    Public Sub Set_CueList_Tooltips(state As Boolean)
        ' True fills the eight context menu tooltips in German when UILanguage is "deutsch" and in
        ' English for any other value. False sets all eight to empty strings.
        If state Then
            If UILanguage = "deutsch" Then
                mnuCopyCuePoint.ToolTipText = "Kopiert einen einzelnen Cue-Punkt in den Zwischenspeicher."
                mnuPasteCuePoint.ToolTipText = "Fügt einen einzelnen Cue-Punkt aus dem Zwischenspeicher in die Cue-Liste ein."
                mnuRemoveCuePoint.ToolTipText = "Entfernt einen einzelnen Cue-Punkt aus der Cue-Liste."
                mnuCueListCopy.ToolTipText = "Kopiert alle Einstellungen der Cue-Liste in den Zwischenspeicher."
                mnuCueListPaste.ToolTipText = "Fügt die Einstellungen aus dem Zwischenspeicher in die Cue-Liste ein."
                mnuCueListRemove.ToolTipText = "Entfernt alle Einstellungen aus der Cue-Liste."
                mnuGetSoundEndTC.ToolTipText = "Fügt den Timecode des aktuellen Sounds in die Cue-Liste ein."
                mnuClearSoundEndTC.ToolTipText = "Entfernt den Timecode aus dem gewählten Cue-Listeneintrag."
            Else
                mnuCopyCuePoint.ToolTipText = "Copies a single cue point into the clipboard."
                mnuPasteCuePoint.ToolTipText = "Inserts a single cue point from the clipboard into the cue list."
                mnuRemoveCuePoint.ToolTipText = "Removes a single cue point from the cue list."
                mnuCueListCopy.ToolTipText = "Copies all settings from the Cue List into the clipboard."
                mnuCueListPaste.ToolTipText = "Pastes all settings from the clipboard into the Cue List."
                mnuCueListRemove.ToolTipText = "Removes all settings from the Cue List."
                mnuGetSoundEndTC.ToolTipText = "Inserts the timecode of the current sound into the cue list."
                mnuClearSoundEndTC.ToolTipText = "Removes the timecode from the selected cue list entry."
            End If
        Else
            mnuCopyCuePoint.ToolTipText = ""
            mnuPasteCuePoint.ToolTipText = ""
            mnuRemoveCuePoint.ToolTipText = ""
            mnuCueListCopy.ToolTipText = ""
            mnuCueListPaste.ToolTipText = ""
            mnuCueListRemove.ToolTipText = ""
            mnuGetSoundEndTC.ToolTipText = ""
            mnuClearSoundEndTC.ToolTipText = ""
        End If
    End Sub

    Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        ' The option takes effect at once through TopMost. It is stored under HKEY_CURRENT_USER as
        ' the string "True" or "False" that CStr produces.
        Me.TopMost = chkAlwaysOnTop.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "CuelistAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))
    End Sub

    ' --- Write cuelist data to the grid ---
    ' Populates the grid with all settings.
    Public Sub PopulateCueListGridWithAllSettings(channel As Short)
        ' Rewrites all 20 rows from the buffer for the given channel. The time is stored in
        ' milliseconds and shown through ConvertMillisecondsToTimeString. The Active column is a
        ' check box, so it is set through CellValue and not Text.
        For cuelist_index As Integer = 1 To 20
            SfCueListGrid(cuelist_index, TimecodeColumn).Text = ConvertMillisecondsToTimeString(Preset_TempBuffer.ChannelCueList_Time(channel, cuelist_index), False)
            SfCueListGrid(cuelist_index, FunctionColumn).Text = Preset_TempBuffer.ChannelCueList_Function(channel, cuelist_index)
            SfCueListGrid(cuelist_index, Parameter1Column).Text = Preset_TempBuffer.ChannelCueList_Parameter1(channel, cuelist_index)
            SfCueListGrid(cuelist_index, Parameter2Column).Text = Preset_TempBuffer.ChannelCueList_Parameter2(channel, cuelist_index)
            SfCueListGrid(cuelist_index, Parameter3Column).Text = Preset_TempBuffer.ChannelCueList_Parameter3(channel, cuelist_index)
            SfCueListGrid(cuelist_index, AutoCueColumn).Text = Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelist_index)
            SfCueListGrid(cuelist_index, ActiveColumn).CellValue = Preset_TempBuffer.ChannelCueList_Active(channel, cuelist_index)
        Next
    End Sub

    Public Sub PopulateCueListRowWithAllSettings(channel As Short, cuelistindex As Integer)
        ' This is the single-row form of PopulateCueListGridWithAllSettings, used after one entry
        ' of the buffer has changed.
        SfCueListGrid(cuelistindex, TimecodeColumn).Text = ConvertMillisecondsToTimeString(Preset_TempBuffer.ChannelCueList_Time(channel, cuelistindex), False)
        SfCueListGrid(cuelistindex, FunctionColumn).Text = Preset_TempBuffer.ChannelCueList_Function(channel, cuelistindex)
        SfCueListGrid(cuelistindex, Parameter1Column).Text = Preset_TempBuffer.ChannelCueList_Parameter1(channel, cuelistindex)
        SfCueListGrid(cuelistindex, Parameter2Column).Text = Preset_TempBuffer.ChannelCueList_Parameter2(channel, cuelistindex)
        SfCueListGrid(cuelistindex, Parameter3Column).Text = Preset_TempBuffer.ChannelCueList_Parameter3(channel, cuelistindex)
        SfCueListGrid(cuelistindex, AutoCueColumn).Text = Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelistindex)
        SfCueListGrid(cuelistindex, ActiveColumn).CellValue = Preset_TempBuffer.ChannelCueList_Active(channel, cuelistindex)
    End Sub

    Public Sub Add_CuePointToChannel(channel As Short, CueListIndex As Integer, msec As Integer)
        ' The cue list index is passed as a string key. Remove_CuePointFromChannel and
        ' ADJS_Update_CuePoint use the same key, so a row's cue point is always found again by its
        ' row number.
        ADJS_Add_CuePoint(channel, CueListIndex.ToString, msec)
    End Sub

    Public Sub Remove_CuePointFromChannel(channel As Short, CueListIndex As Integer)
        ADJS_Remove_CuePoint(channel, CueListIndex.ToString)
    End Sub

    ''' <summary>
    ''' Moves the entry's cue point to msec while the entry is active. An unchecked entry gets no
    ''' cue point, so its event does not fire.
    ''' </summary>
    Public Sub Update_Existing_CuePoint(channel As Short, CueListIndex As Integer, msec As Integer)
        If Preset_TempBuffer.ChannelCueList_Active(channel, CueListIndex) Then ADJS_Update_CuePoint(channel, CueListIndex.ToString, msec)
    End Sub

    Public Sub Trigger_CueList_Events(channel As Short, CueListIndex As Integer, msec As Integer)

        ' Process Events
        ' 1. Play/Stop
        ' 2. Send Note
        ' 3. Send Note on/off, on/off, auto off
        Dim Event_Function As String = Preset_TempBuffer.ChannelCueList_Function(channel, CueListIndex)
        Dim Parameter1 As String = Preset_TempBuffer.ChannelCueList_Parameter1(channel, CueListIndex)
        Dim Parameter2 As String = Preset_TempBuffer.ChannelCueList_Parameter2(channel, CueListIndex)
        Dim Parameter3 As String = Preset_TempBuffer.ChannelCueList_Parameter3(channel, CueListIndex)

        Select Case Event_Function
            Case "MIDI Note"
                ' CueList_Midi_Out_Note converts the note text chosen from
                ' SfGridCuelist_MidiOutNotes back into a note number.
                Dim MidiChannel As Byte = Val(Parameter1.Substring(Parameter1.Length - 2, 2))
                Dim MidiNote As Byte = CueList_Midi_Out_Note(Parameter2)
                ' "on/off" sends note on, calls Wait(250) and sends note off, all within this
                ' call. "auto off" only sends note on and leaves the note on until
                ' SwitchAutoOffEvents sends the matching note off.
                Select Case Parameter3
                    Case "on"
                        MIDI_SEND_NOTE_ON(MidiNote, MidiChannel)
                    Case "off"
                        MIDI_SEND_NOTE_OFF(MidiNote, MidiChannel)
                    Case "on/off"
                        MIDI_SEND_NOTE_ON(MidiNote, MidiChannel)
                        Wait(250)
                        MIDI_SEND_NOTE_OFF(MidiNote, MidiChannel)
                    Case "auto off"
                        MIDI_SEND_NOTE_ON(MidiNote, MidiChannel)
                End Select
            Case "MIDI Program"
                Dim Midi_Channel As Byte = Val(Parameter1.Substring(Parameter1.Length - 2, 2))
                ' Parameter2 holds "1" to "128" from SfGridCuelist_MidiOutProgram. It is converted
                ' implicitly to Byte as it stands, and no offset is applied here.
                Dim Midi_Patch As Byte = Parameter2
                MIDI_PROGRAM_CHANGE_OUT_EXT(Midi_Channel, Midi_Patch)
            Case "GPO"
                Dim GPIO_Device As Byte = Val(Parameter1.Substring(Parameter1.Length - 1, 1))
                Dim GPIO_Line As Byte = Val(Parameter2.Substring(Parameter2.Length - 2, 2))
                ' Uses the same four modes as MIDI Note, with the GPIO line set to True and False
                ' in place of note on and note off.
                Select Case Parameter3
                    Case "on"
                        CueListSetPIOLine(GPIO_Device, GPIO_Line, True)
                    Case "off"
                        CueListSetPIOLine(GPIO_Device, GPIO_Line, False)
                    Case "on/off"
                        CueListSetPIOLine(GPIO_Device, GPIO_Line, True)
                        Wait(250)
                        CueListSetPIOLine(GPIO_Device, GPIO_Line, False)
                    Case "auto off"
                        CueListSetPIOLine(GPIO_Device, GPIO_Line, True)
                End Select
            Case "Control"
                ' Control targets another playback channel, "Channel 1" to "Channel 64", and
                ' presses its Play or Stop button. Any other Parameter2 value does nothing.
                Dim TargetChannel As Short = Val(Parameter1.Substring(Parameter1.Length - 2, 2))
                Select Case Parameter2
                    Case "Play"
                        PlayButtonPressed(TargetChannel)
                    Case "Stop"
                        StopButtonPressed(TargetChannel)
                End Select
        End Select
        ' Only "english" gives the English status line; any other UILanguage gets German.
        ' Parameter3 is not part of the message, so the four on/off modes look the same in the
        ' status bar.
        If UILanguage = "english" Then
            MainForm.stbStatus.Text = "Cue event fired in channel: " & channel.ToString & " / Cue-List Index: " & CueListIndex.ToString & " / Position: " & ConvertMillisecondsToTimeString(msec, False) & " / Event: " & Event_Function & " " & Parameter1.ToString & " " & Parameter2.ToString
        Else
            MainForm.stbStatus.Text = "Cue Ereignis ausgelöst in Kanal: " & channel.ToString & " / Cue-List Index: " & CueListIndex.ToString & " / Position: " & ConvertMillisecondsToTimeString(msec, False) & " / Event: " & Event_Function & " " & Parameter1.ToString & " " & Parameter2.ToString
        End If
    End Sub

    Public Sub SwitchAutoOffEvents(channel As Short)

        ' Channel 0 holds the copy buffer and is not a playback channel, so it is skipped.
        If channel = 0 Then Exit Sub

        Dim Event_messages As String = ""
        ' Every entry whose Parameter3 is "auto off" gets its off action, whether or not it is
        ' active. Parameter3 only takes "auto off" from the MIDI Note and GPO lists, so the Select
        ' Case covers both functions. The status bar is rewritten for each match, so only the last
        ' one stays visible.
        For CueList_Index As Integer = 1 To 20
            If Preset_TempBuffer.ChannelCueList_Parameter3(channel, CueList_Index) = "auto off" Then
                ' We have a Midi Note or a Gpo turned on but it must be switched off now.
                Dim Parameter1 As String = Preset_TempBuffer.ChannelCueList_Parameter1(channel, CueList_Index)
                Dim Parameter2 As String = Preset_TempBuffer.ChannelCueList_Parameter2(channel, CueList_Index)
                Dim Done_Midi_Device As Byte
                Dim Done_Midi_Note As Byte
                Dim Done_Gpo_Device As Byte
                Dim Done_Gpo_Line As Byte

                Select Case Preset_TempBuffer.ChannelCueList_Function(channel, CueList_Index)
                    Case "MIDI Note"
                        ' Parsed exactly as in Trigger_CueList_Events, so the off message reaches
                        ' the same channel and note, or the same device and line, that the event
                        ' switched on.
                        Done_Midi_Device = Val(Parameter1.Substring(Parameter1.Length - 2, 2))
                        Done_Midi_Note = CueList_Midi_Out_Note(Parameter2)
                        MIDI_SEND_NOTE_OFF(Done_Midi_Note, Done_Midi_Device)
                        Event_messages = "MIDI"
                    Case "GPO"
                        Done_Gpo_Device = Val(Parameter1.Substring(Parameter1.Length - 1, 1))
                        Done_Gpo_Line = Val(Parameter2.Substring(Parameter2.Length - 2, 2))
                        CueListSetPIOLine(Done_Gpo_Device, Done_Gpo_Line, False)
                        Event_messages = "GPO"
                End Select
                If UILanguage = "english" Then
                    MainForm.stbStatus.Text = Event_messages & " auto off event fired in channel: " & channel.ToString
                Else
                    MainForm.stbStatus.Text = Event_messages & " auto off Ereignis ausgelöst in Kanal: " & channel.ToString
                End If
            End If
        Next

    End Sub

    Private Sub CopySingleCuePointToCopyBuffer(sourcechannel As Short, cuelistindex As Integer)
        ' Single-entry copies use slot (0, 0), while whole-list copies use (0, 1) to (0, 20), so
        ' the two copy buffers never overwrite each other. Only buffer values are copied; the grid
        ' and the cue points stay unchanged.
        Preset_TempBuffer.ChannelCueList_Active(0, 0) = Preset_TempBuffer.ChannelCueList_Active(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_Function(0, 0) = Preset_TempBuffer.ChannelCueList_Function(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_Parameter1(0, 0) = Preset_TempBuffer.ChannelCueList_Parameter1(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_Parameter2(0, 0) = Preset_TempBuffer.ChannelCueList_Parameter2(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_Parameter3(0, 0) = Preset_TempBuffer.ChannelCueList_Parameter3(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_AutoCue(0, 0) = Preset_TempBuffer.ChannelCueList_AutoCue(sourcechannel, cuelistindex)
        Preset_TempBuffer.ChannelCueList_Time(0, 0) = Preset_TempBuffer.ChannelCueList_Time(sourcechannel, cuelistindex)
    End Sub

    ''' <summary>
    ''' Overwrites every field of the target row, time and active flag included, from slot (0, 0),
    ''' which CopySingleCuePointToCopyBuffer fills.
    ''' </summary>
    Private Sub PasteSingleCuePointFromCopybuffer(targetchannel As Short, cuelistindex As Integer)
        ' Write cuelist data to the Cue List grid
        Preset_TempBuffer.ChannelCueList_Active(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Active(0, 0)
        Preset_TempBuffer.ChannelCueList_Time(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Time(0, 0)
        Preset_TempBuffer.ChannelCueList_Function(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Function(0, 0)
        Preset_TempBuffer.ChannelCueList_Parameter1(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Parameter1(0, 0)
        Preset_TempBuffer.ChannelCueList_Parameter2(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Parameter2(0, 0)
        Preset_TempBuffer.ChannelCueList_Parameter3(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_Parameter3(0, 0)
        Preset_TempBuffer.ChannelCueList_AutoCue(targetchannel, cuelistindex) = Preset_TempBuffer.ChannelCueList_AutoCue(0, 0)
        ' The row's old cue point is removed, and only an active entry is registered as a cue point.
        ' The grid row is refreshed from the buffer afterwards.
        Remove_CuePointFromChannel(targetchannel, cuelistindex)
        If Preset_TempBuffer.ChannelCueList_Active(targetchannel, cuelistindex) Then Add_CuePointToChannel(targetchannel, cuelistindex, Preset_TempBuffer.ChannelCueList_Time(targetchannel, cuelistindex))
        PopulateCueListRowWithAllSettings(targetchannel, cuelistindex)
    End Sub

    ''' <summary>
    ''' Resets the row to the same empty state that CurrentCellCloseDropDown produces for the
    ''' function "-": inactive, time 0, function and auto cue "-", and empty parameters. It then
    ''' drops the row's cue point and refreshes the grid row.
    ''' </summary>
    Private Sub RemoveSingleCuePointFromCuelist(channel As Short, cuelistindex As Integer)
        ' Write cuelist data to the Cue List grid
        Preset_TempBuffer.ChannelCueList_Active(channel, cuelistindex) = False
        Preset_TempBuffer.ChannelCueList_Time(channel, cuelistindex) = 0
        Preset_TempBuffer.ChannelCueList_Function(channel, cuelistindex) = "-"
        Preset_TempBuffer.ChannelCueList_Parameter1(channel, cuelistindex) = ""
        Preset_TempBuffer.ChannelCueList_Parameter2(channel, cuelistindex) = ""
        Preset_TempBuffer.ChannelCueList_Parameter3(channel, cuelistindex) = ""
        Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelistindex) = "-"
        Remove_CuePointFromChannel(channel, cuelistindex)
        PopulateCueListRowWithAllSettings(channel, cuelistindex)
    End Sub

    ''' <summary>
    ''' Copies rows 1 to 20 into buffer channel 0 with their row numbers unchanged, so a paste puts
    ''' each entry back into the row it came from.
    ''' </summary>
    Private Sub CopyCueListToCopyBuffer(sourcechannel As Short)
        For cuelist_index As Integer = 1 To 20
            Preset_TempBuffer.ChannelCueList_Active(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Active(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Function(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Function(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter1(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter1(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter2(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter2(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter3(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter3(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_AutoCue(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_AutoCue(sourcechannel, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Time(0, cuelist_index) = Preset_TempBuffer.ChannelCueList_Time(sourcechannel, cuelist_index)
        Next
    End Sub


    Private Sub PasteCueListFromCopyBuffer(targetchannel As Short)
        ' Write cuelist data to the Cue List grid
        ADJS_RemoveOldCuePoints(targetchannel)
        For cuelist_index As Integer = 1 To 20
            Preset_TempBuffer.ChannelCueList_Active(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Active(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Time(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Time(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Function(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Function(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter1(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter1(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter2(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter2(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_Parameter3(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_Parameter3(0, cuelist_index)
            Preset_TempBuffer.ChannelCueList_AutoCue(targetchannel, cuelist_index) = Preset_TempBuffer.ChannelCueList_AutoCue(0, cuelist_index)
            If Preset_TempBuffer.ChannelCueList_Active(targetchannel, cuelist_index) Then Add_CuePointToChannel(targetchannel, cuelist_index, Preset_TempBuffer.ChannelCueList_Time(targetchannel, cuelist_index))
        Next
        PopulateCueListGridWithAllSettings(targetchannel)
    End Sub

    Private Sub RemoveCueListSettings(channel As Short)
        ' Write cuelist data to the Cue List grid
        ADJS_RemoveOldCuePoints(channel)
        For cuelist_index As Integer = 1 To 20
            Preset_TempBuffer.ChannelCueList_Active(channel, cuelist_index) = False
            Preset_TempBuffer.ChannelCueList_Time(channel, cuelist_index) = 0
            Preset_TempBuffer.ChannelCueList_Function(channel, cuelist_index) = "-"
            Preset_TempBuffer.ChannelCueList_Parameter1(channel, cuelist_index) = ""
            Preset_TempBuffer.ChannelCueList_Parameter2(channel, cuelist_index) = ""
            Preset_TempBuffer.ChannelCueList_Parameter3(channel, cuelist_index) = ""
            Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelist_index) = "-"
        Next
        PopulateCueListGridWithAllSettings(channel)
    End Sub

    ' Gets the sound length minus 100 msec and puts it in the timecode field
    Private Sub CopySoundEndTCToTimeField(row As Integer)
        ' Works on SelectedChannel and the given grid row. Example: a sound of 183500 ms gives
        ' 183400 ms, which is written into the grid as a time string. The stored value is parsed
        ' back from that same string, so the buffer and the grid hold the same time.
        Dim Result_MS As Integer
        Result_MS = ADJS_GetSoundLengthMSec(SelectedChannel)
        Result_MS -= 100
        Dim Result As String
        Result = ADJS_ConvertMSToTimeString(Result_MS, False, True)
        SfCueListGrid(row, TimecodeColumn).Text = Result
        Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, row) = ConvertTimeStringToMilliseconds(Result)
        Update_Existing_CuePoint(SelectedChannel, row, ConvertTimeStringToMilliseconds(Result))
    End Sub


    Public Sub AutoCopySoundEndTCToTimeField(channel As Short, cuelistindex As Integer)
        ' Any runtime error jumps to CatchError and ends the method without a message. Steps that
        ' finished before the error stay in effect.
        On Error GoTo CatchError

        ' Without a loaded sound there is no length to count back from, so the entry keeps its
        ' current time.
        If Not ADJS_SoundIsLoaded(channel) Then
            Exit Sub
        End If

        ' The option and the active state are read from the channel's list, and the grid row is
        ' written only while the grid shows this channel.
        Dim selected_content As String = Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelistindex)
        Dim linked_value As Integer
        Dim Result_MS As Integer
        Dim Result As String
        ' Turns the option text into the milliseconds to subtract from the sound length. "End of
        ' Sound" means 100 ms before the end, the same as the manual copy in
        ' CopySoundEndTCToTimeField. "-" or any other text leaves linked_value at 0, which means
        ' the full length.
        Select Case selected_content
            Case "End of Sound"
                linked_value = 100
            Case "EoS -1 sec."
                linked_value = 1000
            Case "EoS -2 sec."
                linked_value = 2000
            Case "EoS -3 sec."
                linked_value = 3000
            Case "EoS -4 sec."
                linked_value = 4000
            Case "EoS -5 sec."
                linked_value = 5000
            Case "EoS -6 sec."
                linked_value = 6000
            Case "EoS -7 sec."
                linked_value = 7000
            Case "EoS -8 sec."
                linked_value = 8000
            Case "EoS -9 sec."
                linked_value = 9000
            Case "EoS -10 sec."
                linked_value = 10000
            Case "EoS -11 sec."
                linked_value = 11000
            Case "EoS -12 sec."
                linked_value = 12000
            Case "EoS -13 sec."
                linked_value = 13000
            Case "EoS -14 sec."
                linked_value = 14000
            Case "EoS -15 sec."
                linked_value = 15000
            Case "EoS -16 sec."
                linked_value = 16000
            Case "EoS -17 sec."
                linked_value = 17000
            Case "EoS -18 sec."
                linked_value = 18000
            Case "EoS -19 sec."
                linked_value = 19000
            Case "EoS -20 sec."
                linked_value = 20000
        End Select

        ' Example: a 65000 ms sound with "EoS -3 sec." gives 62000 ms. A 2000 ms sound with "EoS
        ' -5 sec." gives -3000, which the next check clamps to 0.
        Result_MS = ADJS_GetSoundLengthMSec(channel)
        Result_MS = Result_MS - linked_value
        If Result_MS < 0 Then
            Result_MS = 0
        End If
        Result = ADJS_ConvertMSToTimeString(Result_MS, False, True)
        If channel = SelectedChannel Then SfCueListGrid(cuelistindex, TimecodeColumn).Text = Result
        Preset_TempBuffer.ChannelCueList_Time(channel, cuelistindex) = ConvertTimeStringToMilliseconds(Result)
        ' Update_Existing_CuePoint moves the cue point only while the entry is active. An inactive
        ' entry just keeps the new time for later activation.
        Update_Existing_CuePoint(channel, cuelistindex, ConvertTimeStringToMilliseconds(Result))

        Exit Sub
CatchError:
        Exit Sub
    End Sub


    ''' <summary>
    ''' Recomputes the time of each row that has an auto cue option, so these rows follow the
    ''' current sound length. A row is also skipped unless Preset_TempBuffer(channel) compares equal
    ''' to False. With And, both sides are evaluated for every row.
    ''' </summary>
    Public Sub UpdateChannelAutoCues(channel As Short)
        ' Check if autocues are used
        For cuelist_index As Integer = 1 To 20
            If Preset_TempBuffer.ChannelCueList_AutoCue(channel, cuelist_index) <> "-" And Preset_TempBuffer(channel) = False Then
                AutoCopySoundEndTCToTimeField(channel, cuelist_index)
            End If
        Next
    End Sub

    ' Puts 00:00:000 in the timecode field
    Private Sub ClearSoundEndTCInTimeField(row As Integer)
        ' "00:00:000" is the grid text for a time of 0 ms, the same text used when a row is
        ' emptied elsewhere.
        SfCueListGrid(row, TimecodeColumn).Text = "00:00:000"
        Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, row) = 0
        Update_Existing_CuePoint(SelectedChannel, row, 0)
    End Sub

    ' === Cuelist Popup Menu Handler ===

    ' Cuelist Edit Menu Handler
    Private Sub mnuCueListCopy_Click(sender As Object, e As EventArgs) Handles mnuCueListCopy.Click
        ' Only buffer channel 0 is filled; the grid and the cue points do not change until a
        ' paste.
        CopyCueListToCopyBuffer(SelectedChannel)
    End Sub

    Private Sub mnuCueListPaste_Click(sender As Object, e As EventArgs) Handles mnuCueListPaste.Click
        ' The paste registers cue points and refreshes the grid. Markers for the active rows are
        ' then added if the Range Editor is open.
        PasteCueListFromCopyBuffer(SelectedChannel)
        SfCueListGrid_Add_All_Markers_In_Range_Editor()
    End Sub

    Private Sub mnuCueListRemove_Click(sender As Object, e As EventArgs) Handles mnuCueListRemove.Click
        Dim result As DialogResult
        ' Button2, Cancel, is the default, so pressing Enter does not clear the list. Only OK
        ' continues, since closing the box also returns Cancel.
        If UILanguage = "english" Then
            result = MessageBox.Show("Remove all Cue settings from the selected channel?", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        Else
            result = MessageBox.Show("Alle Cue Einstellungen des gewählten Kanals entfernen?", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End If
        If result = DialogResult.Cancel Then Exit Sub
        RemoveCueListSettings(SelectedChannel)
        ' Removes all 20 marker indices from the Range Editor to match the now empty list.
        SfCueListGrid_Remove_All_Markers_In_Range_Editor()
    End Sub

    Private Sub mnuGetSoundEndTC_Click(sender As Object, e As EventArgs) Handles mnuGetSoundEndTC.Click
        ' An auto cue option sets the time of its row, so a manual copy is refused while the row's
        ' AutoCueColumn text is anything but "-". The check reads the grid, which shows the buffer
        ' of the selected channel.
        If SfCueListGrid(SfGridCuelist_Selected_Row, AutoCueColumn).Text <> "-" Then
            If UILanguage = "english" Then
                MessageBox.Show("The timecode can not be copied" & vbCrLf & "while Auto Cue is active!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Der Timecode kann nicht kopiert werden," & vbCrLf & "wenn Auto Cue aktiv ist!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            CopySoundEndTCToTimeField(SfGridCuelist_Selected_Row)
        End If
    End Sub

    Private Sub mnuClearSoundEndTC_Click(sender As Object, e As EventArgs) Handles mnuClearSoundEndTC.Click
        ' Uses the same guard as mnuGetSoundEndTC_Click, because a cleared time would be replaced
        ' the next time the auto cue is computed.
        If SfCueListGrid(SfGridCuelist_Selected_Row, AutoCueColumn).Text <> "-" Then
            If UILanguage = "english" Then
                MessageBox.Show("The timecode field can not be" & vbCrLf & "cleared while Auto Cue is active!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Das Zeitfeld kann nicht gelöscht werden," & vbCrLf & "wenn Auto Cue aktiv ist!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            ' Sets the time to 0 and, while the entry is active, moves its cue point there.
            ClearSoundEndTCInTimeField(CShort(SfGridCuelist_Selected_Row))
        End If
    End Sub

    ' Cuelist Point Menu Handler
    Private Sub mnuCopyCuePoint_Click(sender As Object, e As EventArgs) Handles mnuCopyCuePoint.Click
        ' Acts on the row last clicked, which MouseDown records, and not on the grid's current
        ' cell.
        CopySingleCuePointToCopyBuffer(SelectedChannel, SfGridCuelist_Selected_Row)
    End Sub

    Private Sub mnuPasteCuePoint_Click(sender As Object, e As EventArgs) Handles mnuPasteCuePoint.Click
        ' After the paste, the marker is added or removed in the Range Editor according to the
        ' pasted active flag.
        PasteSingleCuePointFromCopybuffer(SelectedChannel, SfGridCuelist_Selected_Row)
        SfCueListGrid_Set_Marker_In_Range_Editor(SfGridCuelist_Selected_Row)
    End Sub

    Private Sub mnuRemoveCuePoint_Click(sender As Object, e As EventArgs) Handles mnuRemoveCuePoint.Click
        RemoveSingleCuePointFromCuelist(SelectedChannel, SfGridCuelist_Selected_Row)
        ' The cleared row is inactive, so this call removes its marker.
        SfCueListGrid_Set_Marker_In_Range_Editor(SfGridCuelist_Selected_Row)
    End Sub

    Public Sub Initialize_SfCueListGrid()

        ' Set Grid Cell Entries
        If UILanguage = "english" Then
            SfCueListGrid(ColumnHeader, ActiveColumn).Text = "Active"
            SfCueListGrid(ColumnHeader, TimecodeColumn).Text = "Min:Sec:Msec"
            SfCueListGrid(ColumnHeader, FunctionColumn).Text = "Function"
        Else
            SfCueListGrid(ColumnHeader, ActiveColumn).Text = "Aktiv"
            SfCueListGrid(ColumnHeader, TimecodeColumn).Text = "Min:Sek:Msek"
            SfCueListGrid(ColumnHeader, FunctionColumn).Text = "Funktion"
        End If

        For Cuelist_Index As Integer = 1 To 20
            ' Only the time cells of the 20 cue rows get font size 10.
            SfCueListGrid(Cuelist_Index, TimecodeColumn).Font.Size = 10
        Next

        ' Menu actions work on the cue row last clicked, which is row 1 until the first click. A
        ' click on the header row or outside the rows leaves it, as it leaves the marked row.
        SfGridCuelist_Selected_Row = 1
        SfGridCuelist_Previous_Row_Selection = 1
        ' Highlights the header of row 1 so the marked row matches the initial selected row.
        SfCuelistGrid_Mark_Channel(1)

    End Sub

    Public Sub Create_SfCombo_Lists()
        ' Combo Lists for SfCueListGrid to simulate the listboxes that can not be added as Cell Entries
        SfGridCuelist_Functions.AddRange(New String() {"-", "MIDI Note", "MIDI Program", "GPO", "Control"})
        SfGridCuelist_MidiOutFunctions.AddRange(New String() {"on", "off", "on/off", "auto off"})
        SfGridCuelist_GPODevice.AddRange(New String() {"Device 1", "Device 2", "Device 3"})
        SfGridCuelist_GPOFunctions.AddRange(New String() {"on", "off", "on/off", "auto off"})
        SfGridCuelist_ControlFunction.AddRange(New String() {"Play", "Stop"})
        ' The auto cue list starts with "-" and "End of Sound", then adds "EoS -1 sec." to "EoS
        ' -20 sec.". These are exactly the texts that AutoCopySoundEndTCToTimeField recognises.
        SfGridCuelist_AutoCueOptions.AddRange(New String() {"-", "End of Sound"})
        For value As Integer = 1 To 20
            SfGridCuelist_AutoCueOptions.Add("EoS -" & value.ToString & " sec.")
        Next

        ' Channels -------------------------------------------
        For value1 As Integer = 1 To 16
            SfGridCuelist_MidiOutChannel.Add("Channel " & value1.ToString)
        Next

        ' Lines ----------------------------------------------
        For value4 As Integer = 1 To 24
            SfGridCuelist_GPOLine.Add("Line " & value4.ToString)
        Next

        ' Channel --------------------------------------------
        For value5 As Integer = 1 To 64
            SfGridCuelist_ControlChannel.Add("Channel " & value5.ToString)
        Next

        ' Notes ----------------------------------------------
        For value2 As Integer = 0 To 127
            ' Lists notes 0 to 127 through CueListMidiNoteString. Trigger_CueList_Events turns the
            ' chosen text back into a number with CueList_Midi_Out_Note.
            SfGridCuelist_MidiOutNotes.Add(CueListMidiNoteString(value2))
        Next

        ' Program Numbers ------------------------------------
        For value3 As Integer = 1 To 128
            ' Program numbers are listed from 1 to 128 and stored as text.
            SfGridCuelist_MidiOutProgram.Add(value3.ToString)
        Next
    End Sub

    ' Event Handlers for the Syncfusion grids
    ' Start CueList Grid Events ---------------------------------------'
    Private Sub SfCueListGrid_CurrentCellActivating(sender As Object, e As GridCurrentCellActivatingEventArgs) Handles SfCueListGrid.CurrentCellActivating
        ' Header row 0 and row header column 0 are left to the grid. Or evaluates both
        ' comparisons.
        If e.RowIndex = ColumnHeader Or e.ColIndex = RowHeader Then
            Exit Sub
        End If
        ' Read the old value
        SfGridCuelist_Original_Cell_Text = SfCueListGrid(e.RowIndex, e.ColIndex).Text
        ' Avoid offshoots and stop columns from being edited if they should not be
        Select Case e.ColIndex
            Case ActiveColumn
                ' Do nothing, just let the value be switched with a single click
            Case TimecodeColumn
                ' If Autocue is active dont let the field be edited
                If SfCueListGrid(e.RowIndex, AutoCueColumn).Text <> "-" Then
                    e.Cancel = True
                End If
            Case FunctionColumn
                ' Each drop-down column takes its cell's style from the grid model and sets the
                ' choice list on every activation. The same column can therefore offer different
                ' lists in different rows.
                SfGridCuelist_Functions_Style = SfCueListGrid.Model(e.RowIndex, e.ColIndex)
                SfGridCuelist_Functions_Style.BackColor = Color.GhostWhite
                SfGridCuelist_Functions_Style.ChoiceList = SfGridCuelist_Functions
            Case Parameter1Column
                SfGridCuelist_Parameter_1_Style = SfCueListGrid.Model(e.RowIndex, e.ColIndex)
                SfGridCuelist_Parameter_1_Style.BackColor = Color.GhostWhite
                ' The Parameter 1 list depends on the row's function, and "-" rows cannot be
                ' edited. Parameter 2 follows the same pattern with its own lists.
                Select Case SfCueListGrid(e.RowIndex, FunctionColumn).Text
                    Case "MIDI Note"
                        SfGridCuelist_Parameter_1_Style.ChoiceList = SfGridCuelist_MidiOutChannel
                    Case "MIDI Program"
                        SfGridCuelist_Parameter_1_Style.ChoiceList = SfGridCuelist_MidiOutChannel
                    Case "GPO"
                        SfGridCuelist_Parameter_1_Style.ChoiceList = SfGridCuelist_GPODevice
                    Case "Control"
                        SfGridCuelist_Parameter_1_Style.ChoiceList = SfGridCuelist_ControlChannel
                    Case "-"
                        e.Cancel = True
                End Select
            Case Parameter2Column
                SfGridCuelist_Parameter_2_Style = SfCueListGrid.Model(e.RowIndex, e.ColIndex)
                SfGridCuelist_Parameter_2_Style.BackColor = Color.GhostWhite
                Select Case SfCueListGrid(e.RowIndex, FunctionColumn).Text
                    Case "MIDI Note"
                        SfGridCuelist_Parameter_2_Style.ChoiceList = SfGridCuelist_MidiOutNotes
                    Case "MIDI Program"
                        SfGridCuelist_Parameter_2_Style.ChoiceList = SfGridCuelist_MidiOutProgram
                    Case "GPO"
                        SfGridCuelist_Parameter_2_Style.ChoiceList = SfGridCuelist_GPOLine
                    Case "Control"
                        SfGridCuelist_Parameter_2_Style.ChoiceList = SfGridCuelist_ControlFunction
                    Case "-"
                        e.Cancel = True
                End Select
            Case Parameter3Column
                SfGridCuelist_Parameter_3_Style = SfCueListGrid.Model(e.RowIndex, e.ColIndex)
                SfGridCuelist_Parameter_3_Style.BackColor = Color.GhostWhite
                ' Parameter 3 is offered only for MIDI Note and GPO, the two functions with on/off
                ' modes. Every other function cancels the edit.
                Select Case SfCueListGrid(e.RowIndex, FunctionColumn).Text
                    Case "MIDI Note"
                        SfGridCuelist_Parameter_3_Style.ChoiceList = SfGridCuelist_MidiOutFunctions
                    Case "MIDI Program"
                        ' Do nothing, not used by MIDI Program
                        e.Cancel = True
                    Case "GPO"
                        SfGridCuelist_Parameter_3_Style.ChoiceList = SfGridCuelist_GPOFunctions
                    Case "Control"
                        ' Do nothing, not used by Control
                        e.Cancel = True
                    Case "-"
                        e.Cancel = True
                End Select
            Case AutoCueColumn
                SfGridCuelist_AutoCueOptions_Style = SfCueListGrid.Model(e.RowIndex, e.ColIndex)
                SfGridCuelist_AutoCueOptions_Style.BackColor = Color.GhostWhite
                ' Auto cue can be chosen for every function except "-".
                Select Case SfCueListGrid(e.RowIndex, FunctionColumn).Text
                    Case "MIDI Note", "MIDI Program", "GPO", "Control"
                        SfGridCuelist_AutoCueOptions_Style.ChoiceList = SfGridCuelist_AutoCueOptions
                    Case "-"
                        e.Cancel = True
                End Select
        End Select
    End Sub

    Private Sub SfCueListGrid_CurrentCellEditingComplete(sender As Object, e As EventArgs) Handles SfCueListGrid.CurrentCellEditingComplete
        Dim curcell As GridCurrentCell = SfCueListGrid.CurrentCell
        ' Only text box cells are checked here, and of those only the time column is handled.
        ' Drop-down columns are committed in CurrentCellCloseDropDown.
        If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).CellType = GridCellTypeName.TextBox Then
            Select Case curcell.ColIndex
                Case TimecodeColumn
                    ' Checks the mm:ss:mmm format: nine characters, colons at indices 2 and 5, and
                    ' minutes and seconds each at most 59. "01:30:250" passes, "1:30:250" fails on
                    ' length and "01:75:000" fails on seconds. ElementAt comes from the imported
                    ' System.Linq.Enumerable and reads one character of the string.
                    If SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text.Length <> 9 Then GoTo InputError
                    If ElementAt(SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text, 2) <> ":" Then GoTo InputError
                    If ElementAt(SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text, 5) <> ":" Then GoTo InputError
                    If Val(SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text.Substring(0, 2)) > 59 Then GoTo InputError
                    If Val(SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text.Substring(3, 2)) > 59 Then GoTo InputError
                    Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex) = ConvertTimeStringToMilliseconds(SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text)
                    ' The cue point and the marker follow only when the row's check box is set. An
                    ' inactive row just stores the new time.
                    If SfCueListGrid(curcell.RowIndex, ActiveColumn).CellValue Then
                        Update_Existing_CuePoint(SelectedChannel, curcell.RowIndex, Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex))
                        SfCueListGrid_Update_Marker_In_Range_Editor(curcell.RowIndex)
                    End If
                Case Else
            End Select
        End If
        Exit Sub
InputError:
        ' On bad input, the cell shows the last valid time from the buffer again, which was not
        ' changed, and the expected format is explained.
        SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text = ConvertMillisecondsToTimeString(Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex), False)
        If UILanguage = "english" Then
            MessageBox.Show("The time input must be in the following format:" & vbCrLf & "Minutes:Seconds:Milliseconds" & vbCrLf & "[00:00:000] to [59:59:999]", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Die Zeiteingabe muss in folgendem Format erfolgen:" & vbCrLf & "Minuten:Sekunden:Millisekunden" & vbCrLf & "[00:00:000] bis [59:59:999]", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub SfCueListGrid_CurrentCellKeyDown(sender As Object, e As KeyEventArgs) Handles SfCueListGrid.CurrentCellKeyDown
        Dim curcell As GridCurrentCell = SfCueListGrid.CurrentCell
        Select Case curcell.ColIndex
            Case FunctionColumn, Parameter1Column, Parameter2Column, Parameter3Column, AutoCueColumn
                ' In drop-down columns these keys are swallowed, so the cell text can only change
                ' through a choice from the list.
                Select Case e.KeyCode.ToString
                    Case "Back", "Delete", "Left", "Right"
                        e.SuppressKeyPress = True
                End Select
        End Select
    End Sub

    Private Sub SfCueListGrid_CurrentCellKeyPress(sender As Object, e As KeyPressEventArgs) Handles SfCueListGrid.CurrentCellKeyPress
        Dim curcell As GridCurrentCell = SfCueListGrid.CurrentCell
        Select Case curcell.ColIndex
            Case TimecodeColumn
                ' In the time column only digits (48 to 57), backspace (8) and the colon (58)
                ' pass; every other character is marked handled and dropped.
                Select Case Asc(e.KeyChar)
                    Case 48 To 57, 8
                    Case 58
                    Case Else
                        e.Handled = True
                End Select
        End Select
    End Sub

    Private Sub SfCueListGrid_CurrentCellCloseDropDown(sender As Object, e As PopupClosedEventArgs) Handles SfCueListGrid.CurrentCellCloseDropDown
        Dim grid As GridControlBase = TryCast(sender, GridControlBase)
        Dim curcell As GridCurrentCell = grid.CurrentCell

        ' Ending the edit and deactivating the cell first commits the chosen text, so the reads
        ' below see the new value.
        SfCueListGrid.CurrentCell.EndEdit()
        SfCueListGrid.CurrentCell.Deactivate(True)

        ' Any close other than Done restores the text saved at activation and leaves the buffer
        ' untouched.
        If e.PopupCloseType <> PopupCloseType.Done Then
            SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = SfGridCuelist_Original_Cell_Text
            Exit Sub
        End If

        Select Case curcell.ColIndex
            ' A new function is written to the buffer, and then the row's parameters are reset to
            ' that function's defaults. The time and the active flag are kept for every function
            ' except "-".
            Case FunctionColumn
                Preset_TempBuffer.ChannelCueList_Function(SelectedChannel, curcell.RowIndex) = SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text
                ' "-" empties the whole row: time 0, inactive, parameters blank, auto cue "-", and
                ' its cue point and marker removed.
                If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = "-" Then
                    Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex) = 0
                    Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = ""
                    Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = ""
                    Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = ""
                    Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = "-"
                    SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text = "00:00:000"
                    SfCueListGrid(curcell.RowIndex, Parameter1Column).Text = ""
                    SfCueListGrid(curcell.RowIndex, Parameter2Column).Text = ""
                    SfCueListGrid(curcell.RowIndex, Parameter3Column).Text = ""
                    SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text = "-"
                    SfCueListGrid(curcell.RowIndex, ActiveColumn).CellValue = False
                    Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, curcell.RowIndex) = False
                    Remove_CuePointFromChannel(SelectedChannel, curcell.RowIndex)
                    SfCueListGrid_Set_Marker_In_Range_Editor(curcell.RowIndex)
                    SfGridWrite.AddPlusCharacterToChannelnumber(False, SelectedChannel)
                End If
                If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = "MIDI Note" Then
                    Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = "Channel 1"
                    Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = "C3 (36)"
                    Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = "on/off"
                    Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = "-"
                    SfCueListGrid(curcell.RowIndex, Parameter1Column).Text = "Channel 1"
                    SfCueListGrid(curcell.RowIndex, Parameter2Column).Text = "C3 (36)"
                    SfCueListGrid(curcell.RowIndex, Parameter3Column).Text = "on/off"
                    SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text = "-"
                End If
                If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = "MIDI Program" Then
                    Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = "Channel 1"
                    Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = "1"
                    Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = ""
                    Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = "-"
                    SfCueListGrid(curcell.RowIndex, Parameter1Column).Text = "Channel 1"
                    SfCueListGrid(curcell.RowIndex, Parameter2Column).Text = "1"
                    SfCueListGrid(curcell.RowIndex, Parameter3Column).Text = ""
                    SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text = "-"
                End If
                If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = "GPO" Then
                    Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = "Device 1"
                    Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = "Line 1"
                    Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = "on/off"
                    Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = "-"
                    SfCueListGrid(curcell.RowIndex, Parameter1Column).Text = "Device 1"
                    SfCueListGrid(curcell.RowIndex, Parameter2Column).Text = "Line 1"
                    SfCueListGrid(curcell.RowIndex, Parameter3Column).Text = "on/off"
                    SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text = "-"
                End If
                If SfCueListGrid(curcell.RowIndex, curcell.ColIndex).Text = "Control" Then
                    Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = "Channel 1"
                    Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = "Play"
                    Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = ""
                    Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = "-"
                    SfCueListGrid(curcell.RowIndex, Parameter1Column).Text = "Channel 1"
                    SfCueListGrid(curcell.RowIndex, Parameter2Column).Text = "Play"
                    SfCueListGrid(curcell.RowIndex, Parameter3Column).Text = ""
                    SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text = "-"
                End If
            ' Parameter changes are only stored. The cue point depends only on the time, which
            ' stays as it is.
            Case Parameter1Column
                Preset_TempBuffer.ChannelCueList_Parameter1(SelectedChannel, curcell.RowIndex) = SfCueListGrid(curcell.RowIndex, Parameter1Column).Text
            Case Parameter2Column
                Preset_TempBuffer.ChannelCueList_Parameter2(SelectedChannel, curcell.RowIndex) = SfCueListGrid(curcell.RowIndex, Parameter2Column).Text
            Case Parameter3Column
                Preset_TempBuffer.ChannelCueList_Parameter3(SelectedChannel, curcell.RowIndex) = SfCueListGrid(curcell.RowIndex, Parameter3Column).Text
            ' Choosing "-" ends the auto cue: the time goes back to 0, and an active entry's cue
            ' point moves there while an inactive one is removed. Any other option computes the
            ' time from the sound length, and in both cases the marker of an active row is moved
            ' afterwards.
            Case AutoCueColumn
                Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, curcell.RowIndex) = SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text
                Select Case SfCueListGrid(curcell.RowIndex, AutoCueColumn).Text
                    Case "-"
                        SfCueListGrid(curcell.RowIndex, TimecodeColumn).Text = "00:00:000"
                        Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex) = 0
                        If SfCueListGrid(curcell.RowIndex, ActiveColumn).CellValue Then
                            Update_Existing_CuePoint(SelectedChannel, curcell.RowIndex, Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, curcell.RowIndex))
                        Else
                            Remove_CuePointFromChannel(SelectedChannel, curcell.RowIndex)
                        End If
                    Case Else
                        AutoCopySoundEndTCToTimeField(SelectedChannel, curcell.RowIndex)
                End Select
                SfCueListGrid_Update_Marker_In_Range_Editor(curcell.RowIndex)
        End Select
    End Sub


    Private Sub SfCueListGrid_CheckBoxClick(sender As Object, e As GridCellClickEventArgs) Handles SfCueListGrid.CheckBoxClick
        ' A row without a function cannot be activated, so the click is cancelled. The code takes
        ' the new state to be the negation of the current CellValue, because the handler runs
        ' before the check box changes.
        If SfCueListGrid(e.RowIndex, FunctionColumn).Text = "-" Then
            e.Cancel = True
        Else
            Dim cellvalue As Boolean = Not CBool(SfCueListGrid(e.RowIndex, ActiveColumn).CellValue)
            If cellvalue = True Then
                Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, e.RowIndex) = True
                ' Activating registers a cue point at the stored time, and deactivating removes
                ' it. In both cases the marker follows through
                ' SfCueListGrid_Set_Marker_In_Range_Editor.
                Add_CuePointToChannel(SelectedChannel, e.RowIndex, Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, e.RowIndex))
            Else
                Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, e.RowIndex) = False
                Remove_CuePointFromChannel(SelectedChannel, e.RowIndex)
            End If
            SfCueListGrid_Set_Marker_In_Range_Editor(e.RowIndex)
            SfGridWrite.AddPlusCharacterToChannelnumber(False, SelectedChannel)
        End If
    End Sub

    Private Sub SfCueListGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles SfCueListGrid.MouseDown
        Dim point As New Point(e.X, e.Y)
        Dim rowIndex, colIndex As Integer
        ' PointToRowCol maps the click position to the grid row and column under the mouse.
        SfCueListGrid.PointToRowCol(point, rowIndex, colIndex)
        If rowIndex > 0 Then SfGridCuelist_Selected_Row = rowIndex
        SfCuelistGrid_Mark_Channel(rowIndex)
    End Sub

    Private Sub SfCueListGrid_MouseWheel(sender As Object, e As MouseEventArgs) Handles SfCueListGrid.MouseWheel

        Dim usekeystroke As Boolean = True
        Dim stepwidth As Integer = 0
        Dim Cueline_row, Cuelist_cellvalue As Integer

        Dim curcell As GridCurrentCell = SfCueListGrid.CurrentCell
        Dim point As New Point(e.X, e.Y)
        Dim rowIndex, colIndex As Integer
        SfCueListGrid.PointToRowCol(point, rowIndex, colIndex)

        ' Header cells and positions outside the cells are ignored.
        If rowIndex < 1 Or colIndex < 1 Then Exit Sub

        Select Case colIndex
            Case TimecodeColumn
                ' The wheel only moves rows that have a function and no auto cue, the same rules
                ' that apply to typing in the time cell.
                If SfCueListGrid(rowIndex, FunctionColumn).Text = "-" Then Exit Sub
                If SfCueListGrid(rowIndex, AutoCueColumn).Text <> "-" Then Exit Sub

                Cueline_row = rowIndex
                Cuelist_cellvalue = Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, Cueline_row)

                ' The most selective key combination is checked last
                ' Ctrl + Mousewheel
                Select Case usekeystroke
                    ' Each Select Case compares True with a key state, so a case runs only when
                    ' its keys are down, and later blocks overwrite earlier ones. Ctrl alone gives
                    ' 60000 ms, Ctrl+Alt gives 1000 ms, Ctrl+Shift gives 1 ms, Ctrl+Alt+Shift ends
                    ' at 1 ms, and no Ctrl leaves a step of 0.
                    Case My.Computer.Keyboard.CtrlKeyDown
                        stepwidth = 60000
                End Select
                ' Ctrl + Alt + Mousewheel
                Select Case usekeystroke
                    Case My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown
                        stepwidth = 1000
                End Select
                ' Ctrl + Shift + Mousewheel
                Select Case usekeystroke
                    Case My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.ShiftKeyDown
                        stepwidth = 1
                End Select

                ' Wheel up adds the step and is clamped at 100 ms before the end of a loaded
                ' sound. Wheel down subtracts the step and is clamped at 0. Example: 62000 ms plus
                ' a Ctrl step gives 122000, cut to 99900 for a 100000 ms sound; 500 ms minus 60000
                ' gives 0. A delta from -1 to 1 changes nothing.
                If e.Delta > 1 Then
                    Cuelist_cellvalue = Cuelist_cellvalue + stepwidth
                    If ADJS_SoundIsLoaded(SelectedChannel) Then
                        If Cuelist_cellvalue > ADJS_GetSoundLengthMSec(SelectedChannel) - 100 Then
                            Cuelist_cellvalue = ADJS_GetSoundLengthMSec(SelectedChannel) - 100
                        End If
                    End If
                ElseIf e.Delta < -1 Then
                    Cuelist_cellvalue = Cuelist_cellvalue - stepwidth
                    If Cuelist_cellvalue < 0 Then
                        Cuelist_cellvalue = 0
                    End If
                End If
                ' This runs even when stepwidth is 0, so turning the wheel without Ctrl rewrites
                ' the same time and re-registers an active entry's cue point unchanged.
                Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, Cueline_row) = Cuelist_cellvalue
                SfCueListGrid(rowIndex, TimecodeColumn).Text = ConvertMillisecondsToTimeString(Cuelist_cellvalue, False)
                Update_Existing_CuePoint(SelectedChannel, Cueline_row, Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, Cueline_row))
                SfCueListGrid_Update_Marker_In_Range_Editor(rowIndex)

            Case Else
        End Select
    End Sub

    Private Sub SfCuelistGrid_Mark_Channel(row As Integer)
        If row > 0 Then
            ' Restores the previous row header to its normal colours, then highlights the new one.
            ' A row of 0 or less is ignored, so header clicks keep the current highlight.
            SfCueListGrid(SfGridCuelist_Previous_Row_Selection, RowHeader).BackColor = SfGridSetup.T4_GrayBlue
            SfCueListGrid(SfGridCuelist_Previous_Row_Selection, RowHeader).TextColor = Color.Black
            SfCueListGrid(row, RowHeader).BackColor = Color.SlateGray
            SfCueListGrid(row, RowHeader).TextColor = Color.White
            SfGridCuelist_Previous_Row_Selection = row
        End If
    End Sub


    ' RANGE EDITOR SPECIALS
    Private Sub SfCueListGrid_Set_Marker_In_Range_Editor(row As Integer)
        ' Markers are kept in step only while the audio editor is visible in Range mode and both
        ' windows show the same channel; otherwise the user is told and no marker changes. An
        ' active row gets a marker at its time, and an inactive row loses its marker.
        If AudioEditor.Visible And AudioEditor.ASE_EditorMode = "Range" Then
            If SelectedChannel <> SelectedAudioEditorChannel Then
                If UILanguage = "english" Then
                    MessageBox.Show("Selected channel must be the same in 'Cue List' and 'Range Editor'!", "Cue List Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("In der 'Cue Liste' und im 'Bereich Editor' muss der gleiche Kanal ausgewählt sein!", "Cue List Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                If Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, row) Then
                    AudioEditor.AddCueListMarker(Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, row), row)
                Else
                    AudioEditor.RemoveCueListMarker(row)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same conditions as SfCueListGrid_Set_Marker_In_Range_Editor, but only markers of active rows
    ''' are moved; nothing is added or removed.
    ''' </summary>
    Private Sub SfCueListGrid_Update_Marker_In_Range_Editor(row As Integer)
        If AudioEditor.Visible And AudioEditor.ASE_EditorMode = "Range" Then
            If SelectedChannel <> SelectedAudioEditorChannel Then
                If UILanguage = "english" Then
                    MessageBox.Show("Selected channel must be the same in 'Cue List' and 'Range Editor'!", "Cue List Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("In der 'Cue Liste' und im 'Bereich Editor' muss der gleiche Kanal ausgewählt sein!", "Cue List Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                If Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, row) Then
                    AudioEditor.MoveCueListMarker(Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, row), row)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds markers at their stored times for the active rows of SelectedChannel. The Range mode
    ''' check is made here, and no message is shown.
    ''' </summary>
    Public Sub SfCueListGrid_Add_All_Markers_In_Range_Editor()
        If AudioEditor.Visible And AudioEditor.ASE_EditorMode = "Range" Then
            For ctr As Short = 1 To 20
                If Preset_TempBuffer.ChannelCueList_Active(SelectedChannel, ctr) Then
                    AudioEditor.AddCueListMarker(Preset_TempBuffer.ChannelCueList_Time(SelectedChannel, ctr), ctr)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes all 20 marker indices, whether or not a row was active.
    ''' </summary>
    Public Sub SfCueListGrid_Remove_All_Markers_In_Range_Editor()
        If AudioEditor.Visible And AudioEditor.ASE_EditorMode = "Range" Then
            For ctr1 As Short = 1 To 20
                AudioEditor.RemoveCueListMarker(ctr1)
            Next
        End If
    End Sub

End Class
'End SfCueListGrid-Events ---------------------------------------'
