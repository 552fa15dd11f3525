' Holds the shared state, cell styles and event handlers for the channel grid, where each row is
' one channel and each named column one channel setting. An edit flows through the handlers in
' order: BeforeEdit fills the Sound combo for the row, StartEdit cancels the edit if that combo is
' empty, ValidateEdit checks MTC time text, and AfterEdit writes the new value into
' Preset_TempBuffer or the setter for that column, mirrors it to remote devices and copies it to
' the rows between EditSelectionStart and EditSelectionEnd. Combo picks for Sound and Surround are
' applied in ComboCloseUp instead. Left mouse clicks are passed on using the stored
' SelectedChannel and column.
Option Explicit On
Option Strict On
Option Compare Binary

Imports System.Collections
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Runtime.InteropServices

Partial Module Grid
    ''' <summary>
    ''' Single grid instance that every handler here reads columns and cells from by column caption,
    ''' so renaming a caption breaks the matching Case branch.
    ''' </summary>
    Public ChannelGrid As New ClassChannelGrid
    Public GridDefaultBackColor As Color = Color.GhostWhite
    Public HostedControlList As New ArrayList
    ''' <summary>
    ''' Set to True on every scroll, because listboxes hosted over grid cells do not move with the
    ''' grid by themselves.
    ''' </summary>
    Public HostedListboxNeedsRefresh As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 65 slots, indices 0 to 64.
    ''' </summary>
    Public lstSoundlistArray(64) As ListBox
    ''' <summary>
    ''' Starts at 1, which is the first channel row; MouseClick passes this value on rather than
    ''' working out the row from the click position.
    ''' </summary>
    Public SelectedChannel As Int16 = 1
    ''' <summary>
    ''' Start and end rows of the current edit selection, given to every CopySettingToRange call so
    ''' that one edit is applied to the whole selected block of channels.
    ''' </summary>
    Public EditSelectionStart As Int16 = 0
    Public EditSelectionEnd As Int16 = 0
    Public SelectedColumnName As String = ""
    Public HostedListboxSelectedIndex As Integer
    Public SelectedHostedListbox As ListBox
    Public HostedSoundList_KeyPressTime As Integer
    Public SelectedColumnIndex As Integer
    ''' <summary>
    ''' A Byte, so the frozen column count can only be from 0 to 255.
    ''' </summary>
    Public ChannelGridFrozenColumns As Byte = 0
    Public ChannelGridInfoBuffer As String = ""
    Public GlobalGridStyle As CellStyle
    Public GlobalGridAlternatingStyle As CellStyle
    Public GlobalColumnHeaderStyle As CellStyle
    Public ChannelSelectionStyle As CellStyle
    Public ChannelNumberPlayStyle As CellStyle
    Public ChannelNumberPauseStyle As CellStyle
    Public ChannelNumberStopStyle As CellStyle
    Public ChannelNumberEndStyle As CellStyle
    Public ButtonUpStyle As CellStyle
    Public ButtonDownStyle As CellStyle
    Public ButtonGreenStyle As CellStyle
    Public ButtonOrangeStyle As CellStyle
    Public ButtonRedStyle As CellStyle
    Public FileButtonUpStyle As CellStyle
    Public FileButtonDownStyle As CellStyle
    Public PreviewButtonUpStyle As CellStyle
    Public PreviewButtonDownStyle As CellStyle
    ''' <summary>
    ''' Each ColumnStyle_ below has a LocalStyleUsed_ flag with the same suffix, except
    ''' ColumnStyle_SoundIsMissing, which StartEdit and AfterEdit swap in and out on single Sound
    ''' cells.
    ''' </summary>
    Public ColumnStyle_Key As CellStyle
    Public ColumnStyle_Info As CellStyle
    Public ColumnStyle_Progress As CellStyle
    Public ColumnStyle_Level As CellStyle
    Public ColumnStyle_Sound As CellStyle
    Public ColumnStyle_SoundIsMissing As CellStyle
    Public ColumnStyle_Soundlist As CellStyle
    Public ColumnStyle_Time As CellStyle
    Public ColumnStyle_Countdown As CellStyle
    Public ColumnStyle_Length As CellStyle
    Public ColumnStyle_Restart As CellStyle
    Public ColumnStyle_Loop As CellStyle
    Public ColumnStyle_Pause As CellStyle
    Public ColumnStyle_Hold As CellStyle
    Public ColumnStyle_Jump As CellStyle
    Public ColumnStyle_Auto As CellStyle
    Public ColumnStyle_RangeStart As CellStyle
    Public ColumnStyle_RangeEnd As CellStyle
    Public ColumnStyle_Range As CellStyle
    Public ColumnStyle_FadeIn As CellStyle
    Public ColumnStyle_FadeInCurve As CellStyle
    Public ColumnStyle_FadeOut As CellStyle
    Public ColumnStyle_FadeOutCurve As CellStyle
    Public ColumnStyle_Fades As CellStyle
    Public ColumnStyle_Output As CellStyle
    Public ColumnStyle_SurroundSpeaker As CellStyle
    Public ColumnStyle_Volume As CellStyle
    Public ColumnStyle_Pan As CellStyle
    Public ColumnStyle_Varispeed As CellStyle
    Public ColumnStyle_PlayGroup As CellStyle
    Public ColumnStyle_StopGroup As CellStyle
    Public ColumnStyle_MidiIn As CellStyle
    Public ColumnStyle_MidiInChannel As CellStyle
    Public ColumnStyle_MidiOut As CellStyle
    Public ColumnStyle_MidiOutChannel As CellStyle
    Public ColumnStyle_Midi As CellStyle
    Public ColumnStyle_GPIOIn As CellStyle
    Public ColumnStyle_GPIOOut As CellStyle
    Public ColumnStyle_GPIO As CellStyle
    Public ColumnStyle_MTCStartTime As CellStyle
    Public ColumnStyle_MTCStopTime As CellStyle
    Public ColumnStyle_MTC As CellStyle
    ''' <summary>
    ''' Play, pause and end indicator colours for the channel number cell, matching the
    ''' ChannelNumberPlay, Pause and End styles above.
    ''' </summary>
    Public ChannelPlayIndicatorColor As Color = Color.MediumAquamarine
    Public ChannelPauseIndicatorColor As Color = Color.Orange
    Public ChannelEndIndicatorColor As Color = Color.Red
    Public LocalStyleUsed_Key As Boolean = False
    Public LocalStyleUsed_Info As Boolean = False
    Public LocalStyleUsed_Progress As Boolean = False
    Public LocalStyleUsed_Level As Boolean = False
    Public LocalStyleUsed_Sound As Boolean = False
    Public LocalStyleUsed_Soundlist As Boolean = False
    Public LocalStyleUsed_Time As Boolean = False
    Public LocalStyleUsed_Countdown As Boolean = False
    Public LocalStyleUsed_Length As Boolean = False
    Public LocalStyleUsed_Restart As Boolean = False
    Public LocalStyleUsed_Loop As Boolean = False
    Public LocalStyleUsed_Pause As Boolean = False
    Public LocalStyleUsed_Hold As Boolean = False
    Public LocalStyleUsed_Jump As Boolean = False
    Public LocalStyleUsed_Auto As Boolean = False
    Public LocalStyleUsed_RangeStart As Boolean = False
    Public LocalStyleUsed_RangeEnd As Boolean = False
    Public LocalStyleUsed_Range As Boolean = False
    Public LocalStyleUsed_FadeIn As Boolean = False
    Public LocalStyleUsed_FadeInCurve As Boolean = False
    Public LocalStyleUsed_FadeOut As Boolean = False
    Public LocalStyleUsed_FadeOutCurve As Boolean = False
    Public LocalStyleUsed_Fades As Boolean = False
    Public LocalStyleUsed_Output As Boolean = False
    Public LocalStyleUsed_SurroundSpeaker As Boolean = False
    Public LocalStyleUsed_Volume As Boolean = False
    Public LocalStyleUsed_Pan As Boolean = False
    Public LocalStyleUsed_Varispeed As Boolean = False
    Public LocalStyleUsed_PlayGroup As Boolean = False
    Public LocalStyleUsed_StopGroup As Boolean = False
    Public LocalStyleUsed_MidiIn As Boolean = False
    Public LocalStyleUsed_MidiInChannel As Boolean = False
    Public LocalStyleUsed_MidiOut As Boolean = False
    Public LocalStyleUsed_MidiOutChannel As Boolean = False
    Public LocalStyleUsed_Midi As Boolean = False
    Public LocalStyleUsed_GPIOIn As Boolean = False
    Public LocalStyleUsed_GPIOOut As Boolean = False
    Public LocalStyleUsed_GPIO As Boolean = False
    Public LocalStyleUsed_MTCStartTime As Boolean = False
    Public LocalStyleUsed_MTCStopTime As Boolean = False
    Public LocalStyleUsed_MTC As Boolean = False

    Public Sub ChannelGrid_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Refills the Sound combo for the row before its editor opens, so the list shows what is
    ''' available for that channel; the row is narrowed to Int16, which throws OverflowException
    ''' past 32767.
    ''' </summary>
    Public Sub ChannelGrid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        If e.Col = ChannelGrid.Cols("Sound").Index Then
            SoundList.FillChannelGridSoundlist(CType(e.Row, Int16))
        End If
    End Sub

    ''' <summary>
    ''' Resets the cell to the normal Sound style first, which clears the missing-sound style that
    ''' AfterEdit may have set, then cancels the edit when BeforeEdit produced an empty combo list,
    ''' so no free-text editor opens.
    ''' </summary>
    Public Sub ChannelGrid_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        If e.Col = ChannelGrid.Cols("Sound").Index Then
            ChannelGrid.SetCellStyle(e.Row, ChannelGrid.Cols("Sound").Index, "ColumnStyle_Sound")
            If ChannelGrid.Cols("Sound").ComboList = "" Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the edited column; the Case values are column indices looked up at run time,
    ''' so the grid's column order can change without touching this code.
    ''' </summary>
    Public Sub ChannelGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim tmpRow As Int16 = CType(e.Row, Int16)
        Select Case e.Col
            Case ChannelGrid.Cols("Info").Index
                ' The Info text is stored first, so the copy to the range and the remote updates
                ' below all read the buffer value, not the cell.
                Preset_TempBuffer.Info(tmpRow) = CStr(ChannelGrid.Item(tmpRow, "Info"))
                CopySettingToRange("Info", tmpRow, EditSelectionStart, EditSelectionEnd)
                ' And does not short-circuit, so both checkboxes are always read; the JLC remote
                ' gets the text only when both are checked.
                If Preferences.chkJLCEnabled.Checked And Preferences.chkJLCUseInfoText.Checked Then
                    JLCRemotes.SendSoundname(tmpRow, Preset_TempBuffer.Info(tmpRow))
                End If
                If Preferences.chkTREnabled.Checked And RS232Remotes.ComMode = "TR-3" Then
                    ' Line breaks become spaces before the text reaches the TR-3 display, while T3
                    ' below always gets the raw text, line breaks included.
                    GTT70ADisplay.Draw_Channel_Name(tmpRow, Preset_TempBuffer.Info(tmpRow).Replace(vbCrLf, " "))
                End If
                T3_Interface.T3_Set_Info(tmpRow, Preset_TempBuffer.Info(tmpRow))
                ' Moving the current column to Channelnumber takes focus off the Info cell after
                ' the edit.
                ChannelGrid.Col = ChannelGrid.Cols("Channelnumber").Index
            Case ChannelGrid.Cols("Output").Index
                ' An empty Output choice puts the device name from the buffer back into the cell
                ' and returns at once, so FinishEditing and the ShowButtons reset at the end of
                ' this handler do not run for this case.
                If CStr(ChannelGrid.Cols("Output").Item(tmpRow)) = "" Then
                    ChannelGrid.Cols("Output").Item(tmpRow) = Preset_TempBuffer.SoundDeviceName(tmpRow)
                    Exit Sub
                Else
                    ' The edited row switches device and shows it before the same value is copied
                    ' to the rest of the selection.
                    ChangeOutputDevice(tmpRow, CStr(ChannelGrid.Cols("Output").Item(tmpRow)), False)
                    ShowMainOutputDevice(tmpRow)
                    CopySettingToRange("Output", tmpRow, EditSelectionStart, EditSelectionEnd)
                End If
            Case ChannelGrid.Cols("Fade In").Index
                SetFadeIn(tmpRow, CStr(ChannelGrid.Cols("Fade In").Item(tmpRow)))
                CopySettingToRange("Fade In", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Fade Out").Index
                SetFadeOut(tmpRow, CStr(ChannelGrid.Cols("Fade Out").Item(tmpRow)))
                CopySettingToRange("Fade Out", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Fade In Curve").Index
                SetFadeInCurve(tmpRow, CStr(ChannelGrid.Cols("Fade In Curve").Item(tmpRow)))
                CopySettingToRange("Fade In Curve", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Fade Out Curve").Index
                SetFadeOutCurve(tmpRow, CStr(ChannelGrid.Cols("Fade Out Curve").Item(tmpRow)))
                CopySettingToRange("Fade Out Curve", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Midi In").Index
                Set_Midi_In_Note(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Midi In")))
                CopySettingToRange("Midi In", tmpRow, EditSelectionStart, EditSelectionEnd)

                ' "Matrix" is stored like any other note value first; only after that is the MIDI
                ' matrix window opened for finer setup. The Midi Out branch below works the same
                ' way.
                If CStr(ChannelGrid.Item(tmpRow, "Midi In")) = "Matrix" Then
                    MIDIMatrix.Show()
                End If

            Case ChannelGrid.Cols("Midi Out").Index
                Set_Midi_Out_Note(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Midi Out")))
                CopySettingToRange("Midi Out", tmpRow, EditSelectionStart, EditSelectionEnd)

                If CStr(ChannelGrid.Item(tmpRow, "Midi Out")) = "Matrix" Then
                    MIDIMatrix.Show()
                End If

            Case ChannelGrid.Cols("Midi In Channel").Index
                Set_Midi_In_Channel(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Midi In Channel")))
                CopySettingToRange("Midi In Channel", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Midi Out Channel").Index
                Set_Midi_Out_Channel(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Midi Out Channel")))
                CopySettingToRange("Midi Out Channel", tmpRow, EditSelectionStart, EditSelectionEnd)

            Case ChannelGrid.Cols("Play Group").Index
                ' The group is set locally with the True flag and then sent to the T3 interface
                ' before being copied to the selection.
                SetPlayGroup(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Play Group")), True)
                T3_Interface.T3_Set_PlayGroup(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Play Group")))
                CopySettingToRange("Play Group", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("Stop Group").Index
                SetStopGroup(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Stop Group")), True)
                T3_Interface.T3_Set_StopGroup(tmpRow, CStr(ChannelGrid.Item(tmpRow, "Stop Group")))
                CopySettingToRange("Stop Group", tmpRow, EditSelectionStart, EditSelectionEnd)

            ' Sound is not copied to the range. A "(?)" anywhere in the cell text marks a missing
            ' file and switches the cell to the missing-sound style.
            Case ChannelGrid.Cols("Sound").Index
                If ChannelGrid.Item(e.Row, "Sound").ToString.Contains("(?)") = True Then
                    ChannelGrid.SetCellStyle(e.Row, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
                End If
                ChannelGrid.Col = 0
            Case ChannelGrid.Cols("MTC Start").Index
                ' The hh:mm:ss:ff text has already passed ValidateEdit, so it is turned into a
                ' frame count before being stored.
                SetMTCStartTime(tmpRow, ConvertTimeStringToFrames(CStr(ChannelGrid.Item(tmpRow, "MTC Start"))))
                CopySettingToRange("MTC Start", tmpRow, EditSelectionStart, EditSelectionEnd)
            Case ChannelGrid.Cols("MTC Stop").Index
                SetMTCStopTime(tmpRow, ConvertTimeStringToFrames(CStr(ChannelGrid.Item(tmpRow, "MTC Stop"))))
                CopySettingToRange("MTC Stop", tmpRow, EditSelectionStart, EditSelectionEnd)
        End Select

        ' Commits any editor still open and sets buttons back to showing only while a cell is
        ' being edited.
        ChannelGrid.FinishEditing()
        ChannelGrid.ShowButtons = ShowButtonsEnum.WhenEditing
    End Sub

    ''' <summary>
    ''' Only MTC Start and MTC Stop are checked; edits in any other column pass with no check.
    ''' </summary>
    Public Sub ChannelGrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        ' MTC Start Time
        On Error GoTo validateFail
        ' On Error sends any exception, such as Substring on text shorter than 11 characters or
        ' CInt on a non-digit, to validateFail, so bad text shows the same message as out-of-range
        ' values.
        Select Case e.Col
            Case ChannelGrid.Cols("MTC Start").Index, ChannelGrid.Cols("MTC Stop").Index
                ' Mask placeholders count as zeros, and fields are read at offsets 0, 3, 6 and 9
                ' with the separators not checked. For example "12:3_:00:1_" becomes
                ' "12:30:00:10", and with MTCFrameRate at 25 the frame 10 is at most 24, so the
                ' edit is accepted.
                Dim MTC_TimeString As String = ChannelGrid.Editor.Text.Replace("_", "0")
                ' Exit Sub leaves the edit accepted; if any field is out of range, control falls
                ' through to validateFail. For example "24:00:00:00" fails on the hour.
                If CInt(MTC_TimeString.Substring(0, 2)) <= 23 AndAlso CInt(MTC_TimeString.Substring(3, 2)) <= 59 AndAlso CInt(MTC_TimeString.Substring(6, 2)) <= 59 AndAlso CInt(MTC_TimeString.Substring(9, 2)) <= MTCFrameRate - 1 Then Exit Sub
validateFail:
                ' Any UI language other than "english" gets the German message.
                If UILanguage = "english" Then
                    MessageBox.Show("MTC Input format = hour:minute:second:frame" & vbCrLf & vbCrLf & "Hour value must be between 00 and 23," & vbCrLf & "Minute value must be between 00 and 59," & vbCrLf & "Second value must be between 00 and 59," & vbCrLf & "Frame value must be between 00 and " & CStr(MTCFrameRate - 1) & "." & vbCrLf & vbCrLf & "(Or hit [OK] and [Esc] to cancel)", "MTC Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("MTC Eingabeformat = Stunde:Minute:Sekunde:Frame" & vbCrLf & vbCrLf & "Stunde muss zwischen 00 und 23 liegen," & vbCrLf & "Minute muss zwischen 00 und 59 liegen," & vbCrLf & "Sekunde muss zwischen 00 und 59 liegen," & vbCrLf & "Frame muss zwischen 00 und " & CStr(MTCFrameRate - 1) & " liegen." & vbCrLf & vbCrLf & "(Oder betätigen Sie [OK] und [Esc] zum abbrechen)", "MTC Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Cancelling keeps the editor open with the bad text, so the user must correct it
                ' or press Esc, as the message says.
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Handles choices made from combo lists, which take effect when the list closes rather than in
    ''' AfterEdit.
    ''' </summary>
    Public Sub ChannelGrid_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim tmpRow As Int16 = CType(e.Row, Int16)
        Select Case e.Col
            Case ChannelGrid.Cols("Sound").Index
                ' The selected index is read from the combo editor before FinishEditing closes it,
                ' then used to load the sound for the row.
                Dim index As Integer = ChannelGrid.ComboBoxEditor.SelectedIndex
                ChannelGrid.FinishEditing()
                LoadSoundBasedOnIndex(tmpRow, index, True, True, True)
                ' Auto cues for the channel are updated only after the new sound has been loaded.
                CueList.UpdateChannelAutoCues(tmpRow)
            Case ChannelGrid.Cols("Surround").Index
                ' The speaker is changed only on the WDM or WASAPI engines and only for a channel
                ' with more than two surround speakers; the surround configuration is reset to 0
                ' first and the sound is reloaded so playback goes on with the new routing.
                If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                    If ADJS_Get_Surround_Speakers_Count(tmpRow) > 2 Then
                        ADJS_Set_Surround_Configuration(0)
                        SetSurroundSpeaker(tmpRow, ChannelGrid.ComboBoxEditor.SelectedIndex)
                        ReloadSoundAndContinuePlayback(tmpRow)
                    End If
                End If
                ' The copy to the selection runs whatever the engine or speaker count, so other
                ' rows get the value even when this row was not changed.
                CopySettingToRange("Surround", CType(e.Row, Int16), EditSelectionStart, EditSelectionEnd)
        End Select

        ' Otherwise the keys hit in the channelgrid are going into the combobox after once clicking on the combobox cell
        ChannelGrid.Col = 0
    End Sub

    Public Sub ChannelGrid_BeforeScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs)
    End Sub

    Public Sub ChannelGrid_AfterScroll(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs)
        ' Only raises the flag; the hosted listboxes are not moved here.
        HostedListboxNeedsRefresh = True
    End Sub

    Public Sub ChannelGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
    End Sub

    Public Sub ChannelGrid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only left clicks are used, and none while MouseInvalid is set; the dispatcher gets the
        ' stored channel and column together with the click position.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not MouseInvalid Then
                FunctionDispatcherMouseClick(SelectedChannel, SelectedColumnName, SelectedColumnIndex, e.X, e.Y)
            End If
        End If
    End Sub

End Module
