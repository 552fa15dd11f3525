' Builds and drives an eight-slot channel view that shows one bank of eight out of 64 channels at
' a time. T3_Create_Interface clones every slot control from a hidden template control on MainForm
' and wires its handlers. The bank radio buttons set T3_start_channel, T3_end_channel and
' T3_channel_offset, then repaint through T3_Fill_All_Channel_Parameters from Preset_TempBuffer.
' Public T3_Set_* methods take an absolute channel, ignore channels outside the bank and subtract
' the offset to reach the slot. Handlers go the other way: Tag slot plus offset gives the channel
' passed to the program's routines.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports System.IO.Ports
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Drawing
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms
Imports System.ComponentModel

Module T3_Interface

    ''' <summary>
    ''' Set by the soundlist mouse-down and key-up handlers to the listbox that raised the event.
    ''' </summary>
    Public T3_SelectedListbox As ListBox

    ''' <summary>
    ''' Tick count from My.Computer.Clock.TickCount, stamped on each soundlist click or Up/Down key
    ''' while UseLoadDelay is on.
    ''' </summary>
    Public T3_SoundList_KeyPressTime As Integer

    ''' <summary>
    ''' Font for entries marked "(?)" in Listbox_T3_Soundlist_DrawItem; it is not assigned in this
    ''' module, and if it is Nothing the draw call fails and the handler's error jump leaves the
    ''' entry blank.
    ''' </summary>
    Public T3_Soundlist_Font_Missing As Font

    ''' <summary>
    ''' Font for caption entries (text containing "&gt;") in Listbox_T3_Soundlist_DrawItem; like the
    ''' missing-file font, it is not assigned in this module.
    ''' </summary>
    Public T3_Soundlist_Font_Caption As Font

    Public T3_DragDropIndex As Integer

    Public T3_DragDropInProgress As Boolean = False

    Public T3_DragDropItem As String

    Public T3_DragDropPath As String

    ''' <summary>
    ''' Vertical gap in pixels between stacked channel panels, used in Add_Channel_Panels.
    ''' </summary>
    Private T3_PanelGap As Integer = 2

    ''' <summary>
    ''' The selected channel's panel uses the darker colour; every other panel is reset to the
    ''' standard colour by T3_Set_SelectedChannel.
    ''' </summary>
    Private T3_ChannelSelectionColor As Color = Color.FromArgb(170, 184, 202)
    Private T3_ChannelStandardColor As Color = Color.FromArgb(212, 219, 228)

    ''' <summary>
    ''' Background applied to all eight play buttons at each bank fill.
    ''' </summary>
    Private T3_PlayButtonNeutralBackColor As Color = Color.FromArgb(212, 219, 228)

    ''' <summary>
    ''' Bank bounds: the displayed absolute channels run T3_start_channel..T3_end_channel, and the
    ''' offset is start minus one, so slot = channel - offset; e.g. bank 25-32 has offset 24 and
    ''' channel 27 sits in slot 3.
    ''' </summary>
    Public T3_start_channel As Short = 1
    Public T3_end_channel As Short = 8
    Public T3_channel_offset As Short = 0
    ''' <summary>
    ''' False shows "Position:", True shows "Countdown:" on all eight caption labels; flipped by
    ''' clicking any caption.
    ''' </summary>
    Public T3_show_countdown As Boolean = False

    ''' <summary>
    ''' Slot arrays are indexed 1 to 8; element 0 is never filled, and each slot's controls carry
    ''' the slot number in Tag.
    ''' </summary>
    Public pnl_T3_Channel(8) As Panel
    Public lst_T3_Soundlist(8) As ListBox


    Private lbl_T3_Channelnumber(8) As Label
    ''' <summary>
    ''' One indicator label per absolute channel 1..64; each panel holds eight of them, one for
    ''' every bank, and only the current bank's eight are visible.
    ''' </summary>
    Private lbl_T3_LevelIndicator(64) As Label
    Private lbl_T3_LevelIndicatorLabel(8) As Label



    Private btn_T3_Play(8) As Button
    Private txt_T3_Info(8) As TextBox
    Private chk_T3_Restart(8) As CheckBox
    Private chk_T3_Loop(8) As CheckBox
    Private chk_T3_Pause(8) As CheckBox
    Private chk_T3_Hold(8) As CheckBox
    Private chk_T3_Jump(8) As CheckBox
    Private chk_T3_Autostart(8) As CheckBox
    Private chk_T3_Cue(8) As CheckBox
    Private chk_T3_Range(8) As CheckBox
    Private lbl_T3_LengthLabel(8) As Label
    Private lbl_T3_PositionLabel(8) As Label
    Private lbl_T3_Length(8) As Label
    Private lbl_T3_Position(8) As Label
    Private trb_T3_PositionSlider(8) As TrackBar
    Private btn_T3_LoadSound(8) As Button
    Private grp_T3_Group(8) As GroupBox
    Private lbl_T3_PlayLabel(8) As Label
    Private lbl_T3_StopLabel(8) As Label
    Private upd_T3_PlayGroup(8) As DomainUpDown
    Private upd_T3_StopGroup(8) As DomainUpDown

    ''' <summary>
    ''' Slot number (1..8) whose slider is being dragged, or 0 when none; T3_Set_PositionSlider
    ''' skips that slot so playback updates do not move the thumb under the mouse.
    ''' </summary>
    Private slider_update_prohibited As Short = 0

    ''' <summary>
    ''' Info text captured in TextBox_T3_Info_PreviewKeyDown on Enter and consumed by
    ''' TextBox_T3_Info_KeyUp; shared by all eight info boxes.
    ''' </summary>
    Private text_input As String = ""


    ''' <summary>
    ''' Builds the eight slot panels. Order matters: panels must exist before any child is added to
    ''' pnl_T3_Channel(i), the group box before the play/stop labels and up-downs placed inside it,
    ''' and the soundlists and position labels before the font and caption text are applied below.
    ''' </summary>
    Public Sub T3_Create_Interface()

        With MainForm
            ' The template panel is only a layout source whose properties are copied to each
            ' clone, so it stays hidden.
            .pnl_T3_Channel_Template.Visible = False
            '*************************************************************************************************************************************
            'Einzelne Channelpanels hinzufügen
            'Die Paneleigenschaften werden direkt von pnl_T3_Channel_Template übernommen
            Add_Channel_Panels()
            '*************************************************************************************************************************************
            'Kanalnummern zu den Panels hinzufügen
            Add_Channelnumbers_To_Panels()
            '*************************************************************************************************************************************
            'Level Indicator hinzufügen
            Add_LevelIndicator_To_Panels()
            '*************************************************************************************************************************************
            'Level Indicator Labels hinzufügen
            Add_LevelIndicatorLabel_To_Panels()
            '*************************************************************************************************************************************
            'Play-Button zu den Panels hinzufügen
            Add_PlayButton_To_Panels()
            '*************************************************************************************************************************************
            'Info zu den Panels hinzufügen
            Add_Info_To_Panels()
            '*************************************************************************************************************************************
            'Restart Checkbox zu den Panels hinzufügen
            Add_Restart_To_Panels()
            '*************************************************************************************************************************************
            'Loop Checkbox zu den Panels hinzufügen
            Add_Loop_To_Panels()
            '*************************************************************************************************************************************
            'Pause Checkbox zu den Panels hinzufügen
            Add_Pause_To_Panels()
            '*************************************************************************************************************************************
            'Hold Checkbox zu den Panels hinzufügen
            Add_Hold_To_Panels()
            '*************************************************************************************************************************************
            'Jump Checkbox zu den Panels hinzufügen
            Add_Jump_To_Panels()
            '*************************************************************************************************************************************
            'Autostart Checkbox zu den Panels hinzufügen
            Add_Autostart_To_Panels()
            '*************************************************************************************************************************************
            'Cue Checkbox zu den Panels hinzufügen
            Add_Cue_To_Panels()
            '*************************************************************************************************************************************
            'Range Checkbox zu den Panels hinzufügen
            Add_Range_To_Panels()
            '*************************************************************************************************************************************
            'Length Labels zu den Panels hinzufügen
            Add_Length_Labels_To_Panels()
            '*************************************************************************************************************************************
            'Position Labels zu den Panels hinzufügen
            Add_Position_Labels_To_Panels()
            '*************************************************************************************************************************************
            'Length-Anzeige zu den Panels hinzufügen
            Add_Length_To_Panels()
            '*************************************************************************************************************************************
            'Position-Anzeige zu den Panels hinzufügen
            Add_Position_To_Panels()
            '*************************************************************************************************************************************
            'Position Slider zu den Panels hinzufügen
            Add_PositionSlider_To_Panels()
            '*************************************************************************************************************************************
            'SoundListBoxen zu den Panels hinzufügen
            Add_Soundlist_To_Panels()
            '*************************************************************************************************************************************
            'LoadSound Button zu den Panels hinzufügen
            Add_LoadSound_To_Panels()
            '*************************************************************************************************************************************
            'Group-Control zu den Panels hinzufügen
            Add_Group_To_Panels()
            '*************************************************************************************************************************************
            'Play Label zu den Panels hinzufügen
            Add_PlayLabel_To_Panels()
            '*************************************************************************************************************************************
            'Stop Label zu den Panels hinzufügen
            Add_StopLabel_To_Panels()
            '*************************************************************************************************************************************
            'PlayGroup Updown zu den Panels hinzufügen
            Add_PlayGroup_To_Panels()
            '*************************************************************************************************************************************
            'StopGroup Updown zu den Panels hinzufügen
            Add_StopGroup_To_Panels()
            '*************************************************************************************************************************************
            'Alle Panels sichtbar machen
            For i As Integer = 1 To 8
                ' Panels are created hidden in Add_Channel_Panels and shown only after every child
                ' control is in place.
                pnl_T3_Channel(i).Visible = True
            Next
            ' Starts on bank 1-8, matching the default T3_start_channel and T3_end_channel.
            T3_channel_offset = 0
            ' Soundlists take the font and colour of MainForm.lstSounds instead of the template
            ' font set during creation.
            T3_Set_Soundlist_Font_And_Color(MainForm.lstSounds.Font, MainForm.lstSounds.ForeColor)
            ' Applies the current T3_show_countdown state to the eight caption labels.
            T3_Set_Position_Labels()
            '*************************************************************************************************************************************
            'Eventhandler für die Radiobuttons hinzufügen
            AddHandler .rbtn_Channels_1to8.Click, AddressOf Radiobutton_Channels_Clicked
            ' All eight bank buttons share one handler, which tells them apart by control Name, so
            ' renaming a button on MainForm stops its bank switch.
            AddHandler .rbtn_Channels_9to16.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_17to24.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_25to32.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_33to40.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_41to48.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_49to56.Click, AddressOf Radiobutton_Channels_Clicked
            AddHandler .rbtn_Channels_57to64.Click, AddressOf Radiobutton_Channels_Clicked
            '*************************************************************************************************************************************
            .ThisIsNeededForTheScrollBarsToAppear.SendToBack()
        End With
    End Sub

    ''' <summary>
    ''' Repaints all eight slots for the current bank from Preset_TempBuffer and the playback
    ''' engine; called on each bank change, with each slot addressed as channel minus
    ''' T3_channel_offset.
    ''' </summary>
    Public Sub T3_Fill_All_Channel_Parameters()
        Dim channel As Short
        Dim ch_index As Short
        channel = 1
        '*************************************************************************************************************************************
        For ch_index = 1 To 8
            ' Resets the play button background; T3_Playbutton_Colors changes ForeColor, not
            ' BackColor.
            btn_T3_Play(ch_index).BackColor = T3_PlayButtonNeutralBackColor
        Next
        ' Hides all 64 VU meters and indicator labels first, so the loop below shows only the
        ' eight of the new bank.
        For ch_index = 1 To 64
            MainForm.ADJS.DisplayVUMeter.Show(ch_index, False)
            lbl_T3_LevelIndicator(ch_index).Visible = False
        Next
        '*************************************************************************************************************************************
        For channel = T3_start_channel To T3_end_channel
            ' Time strings come from FENNEVIA for the absolute channel.
            lbl_T3_Position(channel - T3_channel_offset).Text = FENNEVIA.ADJS_GetPlaybackPositionString(channel, True, False)
            lbl_T3_Length(channel - T3_channel_offset).Text = FENNEVIA.ADJS_GetSoundLengthString(channel)

            ' A LoadedSoundFile of "-" is treated as no sound loaded, and the slider keeps its
            ' previous value in that case.
            If Preset_TempBuffer.LoadedSoundFile(channel) <> "-" Then
                trb_T3_PositionSlider(channel - T3_channel_offset).Value = FENNEVIA.ADJS_GetPlaybackPositionAsPercent(channel)
            End If

            ' Entries containing ">" are captions, not files; when the current entry is one, the
            ' times read "00:00:00" and the slider goes to its minimum, overriding the values set
            ' just above.
            If Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)).Contains(">") Then
                lbl_T3_Position(channel - T3_channel_offset).Text = "00:00:00"
                lbl_T3_Length(channel - T3_channel_offset).Text = "00:00:00"
                trb_T3_PositionSlider(channel - T3_channel_offset).Value = trb_T3_PositionSlider(channel - T3_channel_offset).Minimum
            End If

            ' Checkbox states mirror Preset_TempBuffer; setting Checked from code does not raise
            ' Click, so the Checkbox_T3_*_Clicked handlers are not triggered here.
            chk_T3_Restart(channel - T3_channel_offset).Checked = Preset_TempBuffer.Restart(channel)
            chk_T3_Loop(channel - T3_channel_offset).Checked = Preset_TempBuffer.Looped(channel)
            chk_T3_Pause(channel - T3_channel_offset).Checked = Preset_TempBuffer.Pause(channel)
            chk_T3_Hold(channel - T3_channel_offset).Checked = Preset_TempBuffer.Hold(channel)
            chk_T3_Jump(channel - T3_channel_offset).Checked = Preset_TempBuffer.Jump(channel)
            chk_T3_Autostart(channel - T3_channel_offset).Checked = Preset_TempBuffer.Auto(channel)
            ' Cue shows checked for a positive cue-in point and unchecked for zero; a negative
            ' value leaves the box as it was.
            If Preset_TempBuffer.CueInPoint(channel) > 0 Then
                chk_T3_Cue(channel - T3_channel_offset).Checked = True
            ElseIf Preset_TempBuffer.CueInPoint(channel) = 0 Then
                chk_T3_Cue(channel - T3_channel_offset).Checked = False
            End If
            ' Assigning SelectedItem raises SelectedItemChanged when the value differs, so filling
            ' also runs the up-down handlers for the channel.
            upd_T3_PlayGroup(channel - T3_channel_offset).SelectedItem = Preset_TempBuffer.PlayGroup(channel)
            upd_T3_StopGroup(channel - T3_channel_offset).SelectedItem = Preset_TempBuffer.StopGroup(channel)

            ' Rebuilds the slot's listbox, then selects the current entry only when a file is
            ' loaded or the current entry is a caption.
            T3_FillSoundlist(channel)

            If Preset_TempBuffer.LoadedSoundFile(channel) <> "-" Or Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)).Contains(">") Then
                T3_SelectSoundlistEntry(channel, Preset_TempBuffer.PathlistIndex(channel))
            End If

            T3_Set_Info(channel, Preset_TempBuffer.Info(channel))
            T3_Set_SelectedChannel(SelectedChannel)
            ' Indicator labels and VU meters are indexed by absolute channel, not by slot.
            lbl_T3_LevelIndicator(channel).Visible = True
            MainForm.ADJS.DisplayVUMeter.Show(channel, True)
        Next
    End Sub

    ''' <summary>
    ''' Sets the play button text colour from a colour name; an unknown name leaves it unchanged.
    ''' </summary>
    Public Sub T3_Playbutton_Colors(ByVal channel As Short, ByVal buttoncolor As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        ' After the range check, channel becomes the slot 1..8; e.g. channel 12 in bank 9-16
        ' becomes slot 4.
        channel -= T3_channel_offset
        With btn_T3_Play(channel)
            Select Case buttoncolor
                Case "red" : .ForeColor = Color.Red
                Case "green" : .ForeColor = Color.MediumAquamarine
                Case "orange" : .ForeColor = Color.Orange
                Case "neutral" : .ForeColor = Color.White
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Shows a channel's Restart state; calls for channels outside the current bank are ignored,
    ''' and the box is set again from Preset_TempBuffer.Restart at the next bank fill.
    ''' </summary>
    Public Sub T3_Set_Restart(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Restart(channel).Checked = False
            Case True : chk_T3_Restart(channel).Checked = True
        End Select
    End Sub

    Public Sub T3_Set_Loop(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Loop(channel).Checked = False
            Case True : chk_T3_Loop(channel).Checked = True
        End Select
    End Sub

    Public Sub T3_Set_Pause(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Pause(channel).Checked = False
            Case True : chk_T3_Pause(channel).Checked = True
        End Select
    End Sub

    Public Sub T3_Set_Hold(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Hold(channel).Checked = False
            Case True : chk_T3_Hold(channel).Checked = True
        End Select
    End Sub

    Public Sub T3_Set_Jump(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Jump(channel).Checked = False
            Case True : chk_T3_Jump(channel).Checked = True
        End Select
    End Sub

    Public Sub T3_Set_Autostart(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Autostart(channel).Checked = False
            Case True : chk_T3_Autostart(channel).Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Maps a cue-in position to the Cue box: above zero checks it, zero clears it, negative leaves
    ''' it unchanged.
    ''' </summary>
    Public Sub T3_Set_Cue(ByVal channel As Short, ByVal position As Integer)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        If position > 0 Then
            chk_T3_Cue(channel).Checked = True
        ElseIf position = 0 Then
            chk_T3_Cue(channel).Checked = False
        End If
    End Sub

    Public Sub T3_Set_Range(ByVal channel As Short, ByVal state As Boolean)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        Select Case state
            Case False : chk_T3_Range(channel).Checked = False
            Case True : chk_T3_Range(channel).Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Sets the info text shown in the slot only; Preset_TempBuffer and the grid are not touched.
    ''' </summary>
    Public Sub T3_Set_Info(ByVal channel As Short, ByVal text As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        txt_T3_Info(channel).Text = text
    End Sub

    Public Sub T3_Set_Length(ByVal channel As Short, ByVal text As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        lbl_T3_Length(channel).Text = text
    End Sub

    Public Sub T3_Set_Position(ByVal channel As Short, ByVal text As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        lbl_T3_Position(channel).Text = text
    End Sub

    ''' <summary>
    ''' Moves the slot's position slider to a percentage; the drag guard is compared with channel
    ''' minus offset, i.e. slot with slot.
    ''' </summary>
    Public Sub T3_Set_PositionSlider(ByVal channel As Short, ByVal value As Integer)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        ' Skips the slot while its thumb is held down; with no drag the guard is 0, which no slot
        ' matches.
        If slider_update_prohibited = channel - T3_channel_offset Then Exit Sub
        channel -= T3_channel_offset
        ' Only 0..100 is applied; any other value leaves the thumb where it is.
        If value >= 0 And value <= 100 Then trb_T3_PositionSlider(channel).Value = value
    End Sub

    ''' <summary>
    ''' Applies one font and colour to all eight soundlists; plain entries are painted with these
    ''' through the DrawItem event arguments.
    ''' </summary>
    Public Sub T3_Set_Soundlist_Font_And_Color(ByVal font As Font, ByVal color As Color)
        For iterator As Integer = 1 To 8
            With lst_T3_Soundlist(iterator)
                .Font = font
                .ForeColor = color
            End With
        Next
    End Sub

    ''' <summary>
    ''' Labels all eight slots "Position:" or "Countdown:" from T3_show_countdown.
    ''' </summary>
    Public Sub T3_Set_Position_Labels()
        For iterator As Integer = 1 To 8
            With lbl_T3_PositionLabel(iterator)
                If T3_show_countdown = False Then
                    .Text = "Position:"
                Else
                    .Text = "Countdown:"
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Highlights the panel of an absolute channel; all eight panels are reset first, so a channel
    ''' outside the current bank leaves no panel highlighted.
    ''' </summary>
    Public Sub T3_Set_SelectedChannel(ByVal channel As Short)
        For iterator As Integer = 1 To 8
            pnl_T3_Channel(iterator).BackColor = T3_ChannelStandardColor
        Next
        If Not T3_Interface_range_check(channel) Then Exit Sub
        pnl_T3_Channel(channel - T3_channel_offset).BackColor = T3_ChannelSelectionColor
    End Sub

    Public Sub T3_Soundlist_Select_Row(ByVal channel As Short, ByVal index As Integer)
    End Sub

    Public Sub T3_Soundlist_Clear_All(ByVal channel As Short)
    End Sub

    Public Sub T3_Soundlist_Add_Text_At_Position(ByVal channel As Short, ByVal text As String, ByVal index As Integer)
    End Sub

    ''' <summary>
    ''' Assigning SelectedItem fires SelectedItemChanged when the value changes, which calls
    ''' SetPlayGroup and writes the grid.
    ''' </summary>
    Public Sub T3_Set_PlayGroup(ByVal channel As Short, ByVal playgroup As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        upd_T3_PlayGroup(channel).SelectedItem = playgroup
    End Sub

    Public Sub T3_Set_StopGroup(ByVal channel As Short, ByVal stopgroup As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        upd_T3_StopGroup(channel).SelectedItem = stopgroup
    End Sub


    ''' <summary>
    ''' Rebuilds a slot's listbox from the channel's file list: online files show the file name,
    ''' offline captions (containing "&gt;") the stored text, other offline files the name plus "
    ''' (?)"; DrawItem later colours entries by these markers.
    ''' </summary>
    Public Sub T3_FillSoundlist(ByVal channel As Short)
        '*************************************************************************************************************************************
        Dim list As Short = 0
        Dim new_item As String = ""
        ' Runtime errors jump to the label at the end, so EndUpdate still follows BeginUpdate and
        ' the list is not left frozen.
        On Error GoTo out_of_range_error
        '*************************************************************************************************************************************
        If Not T3_Interface_range_check(channel) Then Exit Sub
        ' list is the slot 1..8 used for every listbox access below.
        list = channel - T3_channel_offset
        '*************************************************************************************************************************************
        With lst_T3_Soundlist(list)
            ' BeginUpdate suspends repainting while the list is cleared and refilled.
            .BeginUpdate()
            .Items.Clear()
            ' An empty first path means the channel has no file list, so the listbox stays empty.
            If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then
                ' Runs 0 to ChannelFileListCount - 1; a count of 0 gives no iterations.
                For iterator As Integer = 0 To Preset_TempBuffer.ChannelFileListCount(channel) - 1
                    If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, iterator) Then
                        .Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, iterator), False))
                    Else
                        ' The caption test applies only to entries not marked online.
                        If Preset_TempBuffer.ChannelFileList_FilePath(channel, iterator).Contains(">") Then
                            .Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, iterator))
                        Else
                            ' The " (?)" suffix is what Listbox_T3_Soundlist_DrawItem keys on to
                            ' draw the entry in red.
                            .Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, iterator), False) & " (?)")
                        End If
                    End If
                Next
            End If
        End With
        '*************************************************************************************************************************************
out_of_range_error:
        ' Reached both after normal completion and after an error.
        lst_T3_Soundlist(list).EndUpdate()
    End Sub

    ''' <summary>
    ''' Selects entry index in a slot's soundlist and scrolls so one row above it stays visible;
    ''' e.g. index 5 selects row 5 with row 4 on top. Errors go to the end label and return quietly.
    ''' </summary>
    Public Sub T3_SelectSoundlistEntry(ByVal channel As Short, ByVal index As Integer)
        On Error GoTo out_of_range_error
        '*************************************************************************************************************************************
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        '*************************************************************************************************************************************
        If index < lst_T3_Soundlist(channel).Items.Count And lst_T3_Soundlist(channel).Items.Count > 0 Then
            lst_T3_Soundlist(channel).SelectedIndex = index
            If index > 0 Then lst_T3_Soundlist(channel).TopIndex = index - 1
        End If
out_of_range_error:
    End Sub

    ''' <summary>
    ''' Rescrolls all eight soundlists so the row above each selection is at the top; lists with
    ''' selection 0 or none are left alone.
    ''' </summary>
    Public Sub T3_Focus_All_Soundlist_Entries()
        For iterator As Short = 1 To 8
            If lst_T3_Soundlist(iterator).SelectedIndex > 0 Then
                lst_T3_Soundlist(iterator).TopIndex = lst_T3_Soundlist(iterator).SelectedIndex - 1
            End If
        Next
    End Sub


    ''' <summary>
    ''' Appends an entry to one channel's soundlist display only; Preset_TempBuffer is not changed
    ''' here.
    ''' </summary>
    Public Sub T3_Soundlist_Add_Entry(ByVal channel As Short, ByVal entry As String)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        lst_T3_Soundlist(channel).Items.Add(entry)
    End Sub

    ''' <summary>
    ''' Appends the same entry to the eight soundlists of the current bank, i.e. channels
    ''' T3_start_channel to T3_end_channel.
    ''' </summary>
    Public Sub T3_Soundlist_Add_Entry_To_All_Soundlists(ByVal entry As String)
        For channel As Integer = T3_start_channel To T3_end_channel
            lst_T3_Soundlist(channel - T3_channel_offset).Items.Add(entry)
        Next
    End Sub

    ''' <summary>
    ''' index must lie within 0..Count-1, since Items.RemoveAt throws otherwise and this method has
    ''' no error handler.
    ''' </summary>
    Public Sub T3_Soundlist_Remove_Entry_At_Position(ByVal channel As Short, ByVal index As Integer)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        lst_T3_Soundlist(channel).Items.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Renames entry index and leaves it selected; an index past the end leaves the list unchanged
    ''' but still repaints it.
    ''' </summary>
    Public Sub T3_Set_Soundname(ByVal channel As Short, ByVal soundname As String, ByVal index As Integer)
        If Not T3_Interface_range_check(channel) Then Exit Sub
        channel -= T3_channel_offset
        With lst_T3_Soundlist(channel)
            If .Items.Count > 0 And index <= .Items.Count - 1 Then
                .SelectedIndex = index
                .Items(.SelectedIndex) = soundname
            End If
            ' Refresh repaints the owner-drawn items with the new text and markers.
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' True when channel lies in the current bank; the public setters call it before subtracting
    ''' the offset, since any channel outside the bank would give a slot outside 1..8.
    ''' </summary>
    Private Function T3_Interface_range_check(ByVal channel As Short) As Boolean
        If channel >= T3_start_channel And channel <= T3_end_channel Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Creates the eight channel panels on TabT3Interface, stacked downward from the template's
    ''' top, each copying the template's size, border, anchor and colours.
    ''' </summary>
    Private Sub Add_Channel_Panels()
        ' Panel i sits at template top + (i-1) * (height + T3_PanelGap); with height 120 and gap
        ' 2, panels start at T, T+122, T+244 and so on.
        Dim vertical_position As Integer = MainForm.pnl_T3_Channel_Template.Top
        Dim panel_height As Integer = MainForm.pnl_T3_Channel_Template.Height
        With MainForm
            For i As Integer = 1 To 8
                pnl_T3_Channel(i) = New Panel
                .TabT3Interface.Controls.Add(pnl_T3_Channel(i))
                pnl_T3_Channel(i).Top = vertical_position
                pnl_T3_Channel(i).Left = .pnl_T3_Channel_Template.Left
                pnl_T3_Channel(i).Height = .pnl_T3_Channel_Template.Height
                pnl_T3_Channel(i).Width = .pnl_T3_Channel_Template.Width
                pnl_T3_Channel(i).BorderStyle = .pnl_T3_Channel_Template.BorderStyle
                pnl_T3_Channel(i).Anchor = .pnl_T3_Channel_Template.Anchor
                pnl_T3_Channel(i).BackColor = .pnl_T3_Channel_Template.BackColor
                pnl_T3_Channel(i).ForeColor = .pnl_T3_Channel_Template.ForeColor
                ' Tag holds the slot 1..8; handlers add T3_channel_offset to get the channel.
                pnl_T3_Channel(i).Tag = i
                ' Right-click opens the shared channel context menu.
                pnl_T3_Channel(i).ContextMenuStrip = .ContextMenuChannelGrid
                ' Tooltips follow UILanguage: "english" gives English text, any other value
                ' German.
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(pnl_T3_Channel(i), "Click right mousebutton for channel context menu.")
                Else
                    .MainToolTip.SetToolTip(pnl_T3_Channel(i), "Hier mit der rechten Maustaste klicken, um das Kanal Kontextmenü anzuzeigen.")
                End If

                vertical_position = vertical_position + panel_height + T3_PanelGap
                ' Kept hidden until T3_Create_Interface shows all panels at the end.
                pnl_T3_Channel(i).Visible = False
                AddHandler pnl_T3_Channel(i).MouseDown, AddressOf Panel_T3_Channels_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the channel number label; its text starts as the slot number and is rewritten with the
    ''' absolute channel on each bank change.
    ''' </summary>
    Private Sub Add_Channelnumbers_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_Channelnumber(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_Channelnumber(i))
                lbl_T3_Channelnumber(i).Top = .lbl_T3_Channelnumber_Template.Top
                lbl_T3_Channelnumber(i).Left = .lbl_T3_Channelnumber_Template.Left
                lbl_T3_Channelnumber(i).Width = .lbl_T3_Channelnumber_Template.Width
                lbl_T3_Channelnumber(i).Height = .lbl_T3_Channelnumber_Template.Height
                lbl_T3_Channelnumber(i).Cursor = .lbl_T3_Channelnumber_Template.Cursor
                lbl_T3_Channelnumber(i).Font = .lbl_T3_Channelnumber_Template.Font
                lbl_T3_Channelnumber(i).TextAlign = .lbl_T3_Channelnumber_Template.TextAlign
                lbl_T3_Channelnumber(i).Text = i.ToString
                lbl_T3_Channelnumber(i).Tag = i
                lbl_T3_Channelnumber(i).ContextMenuStrip = .ContextMenuChannelGrid
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lbl_T3_Channelnumber(i), "Click right mousebutton for channel context menu.")
                Else
                    .MainToolTip.SetToolTip(lbl_T3_Channelnumber(i), "Hier mit der rechten Maustaste klicken, um das Kanal Kontextmenü anzuzeigen.")
                End If
                AddHandler lbl_T3_Channelnumber(i).MouseDown, AddressOf Label_T3_Channelnumber_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Creates 64 indicator labels, one per absolute channel, each with a VU meter drawn into the
    ''' label's window handle. ctr_offset grows by 8 after every eighth label, so labels 1, 9, 17
    ''' ... 57 all land in panel 1, labels 2, 10 ... 58 in panel 2, and so on.
    ''' </summary>
    Private Sub Add_LevelIndicator_To_Panels()
        '*************************************************************************************************************************************
        Dim ctr_offset As Integer = 0
        With MainForm
            For iterator As Short = 1 To 64
                lbl_T3_LevelIndicator(iterator) = New Label
                ' iterator - ctr_offset is the panel slot; e.g. iterator 19 with ctr_offset 16
                ' goes into panel 3.
                pnl_T3_Channel(iterator - ctr_offset).Controls.Add(lbl_T3_LevelIndicator(iterator))
                lbl_T3_LevelIndicator(iterator).Top = .lbl_T3_LevelIndicator_Template.Top
                lbl_T3_LevelIndicator(iterator).Left = .lbl_T3_LevelIndicator_Template.Left
                lbl_T3_LevelIndicator(iterator).Width = .lbl_T3_LevelIndicator_Template.Width
                lbl_T3_LevelIndicator(iterator).Height = .lbl_T3_LevelIndicator_Template.Height
                lbl_T3_LevelIndicator(iterator).ForeColor = .lbl_T3_LevelIndicator_Template.ForeColor
                lbl_T3_LevelIndicator(iterator).BorderStyle = .lbl_T3_LevelIndicator_Template.BorderStyle
                lbl_T3_LevelIndicator(iterator).AutoSize = .lbl_T3_LevelIndicator_Template.AutoSize
                ' Unlike other slot controls, the Tag here is the absolute channel 1..64.
                lbl_T3_LevelIndicator(iterator).Tag = iterator
                lbl_T3_LevelIndicator(iterator).ContextMenuStrip = .ContextMenuChannelGrid
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lbl_T3_LevelIndicator(iterator), "Click right mousebutton for channel context menu.")
                Else
                    .MainToolTip.SetToolTip(lbl_T3_LevelIndicator(iterator), "Hier mit der rechten Maustaste klicken, um das Kanal Kontextmenü anzuzeigen.")
                End If
                AddHandler lbl_T3_LevelIndicator(iterator).MouseDown, AddressOf Label_T3_LevelIndicator_MouseDown
                ' Only the bank 1-8 indicators start visible; T3_Fill_All_Channel_Parameters
                ' switches visibility on bank changes.
                If iterator < 9 Then lbl_T3_LevelIndicator(iterator).Visible = True Else lbl_T3_LevelIndicator(iterator).Visible = False

                '*************************************************************************************************************************************
                'VUMeter für die Channel erstellen
                .ADJS.DisplayVUMeter.Create(iterator, lbl_T3_LevelIndicator(iterator).Handle)
                ' Each meter is bound to its own label handle, so the 64 meters need 64 labels.
                .ADJS.DisplayVUMeter.ColorBands(iterator) = Color.MediumTurquoise
                .ADJS.DisplayVUMeter.HasPeaks(iterator) = True
                .ADJS.DisplayVUMeter.ColorPeaks(iterator) = Color.MediumTurquoise
                .ADJS.DisplayVUMeter.ColorBackground(iterator) = .lbl_T3_LevelIndicator_Template.BackColor
                .ADJS.DisplayVUMeter.ZoomPerc(iterator) = 100
                ' The background picture comes from the template label's Image, which must be a
                ' Bitmap; GetHbitmap creates a new GDI bitmap handle for each of the 64 meters.
                .ADJS.DisplayVUMeter.SetBackPictureFromHandle(iterator, CType(.lbl_T3_LevelIndicator_Template.Image, Bitmap).GetHbitmap)
                ' Meters follow the same visibility rule as their labels.
                If iterator < 9 Then .ADJS.DisplayVUMeter.Show(iterator, True) Else .ADJS.DisplayVUMeter.Show(iterator, False)
                '*************************************************************************************************************************************
                Select Case iterator
                    ' After labels 8, 16 ... 56 the panel offset advances by 8; after 64 the loop
                    ' ends.
                    Case 8, 16, 24, 32, 40, 48, 56 : ctr_offset += 8
                End Select
            Next
        End With
        '*************************************************************************************************************************************
    End Sub

    ''' <summary>
    ''' Adds the static "L/R" caption beside each slot's indicator; clicking it selects the channel.
    ''' </summary>
    Private Sub Add_LevelIndicatorLabel_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_LevelIndicatorLabel(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_LevelIndicatorLabel(i))
                lbl_T3_LevelIndicatorLabel(i).Top = .lbl_T3_LevelIndicatorLabel_Template.Top
                lbl_T3_LevelIndicatorLabel(i).Left = .lbl_T3_LevelIndicatorLabel_Template.Left
                lbl_T3_LevelIndicatorLabel(i).Width = .lbl_T3_LevelIndicatorLabel_Template.Width
                lbl_T3_LevelIndicatorLabel(i).Height = .lbl_T3_LevelIndicatorLabel_Template.Height
                lbl_T3_LevelIndicatorLabel(i).Font = .lbl_T3_LevelIndicatorLabel_Template.Font
                lbl_T3_LevelIndicatorLabel(i).TextAlign = .lbl_T3_LevelIndicatorLabel_Template.TextAlign
                lbl_T3_LevelIndicatorLabel(i).ForeColor = .lbl_T3_LevelIndicatorLabel_Template.ForeColor
                lbl_T3_LevelIndicatorLabel(i).BorderStyle = .lbl_T3_LevelIndicatorLabel_Template.BorderStyle
                lbl_T3_LevelIndicatorLabel(i).AutoSize = .lbl_T3_LevelIndicatorLabel_Template.AutoSize
                lbl_T3_LevelIndicatorLabel(i).Tag = i
                lbl_T3_LevelIndicatorLabel(i).ContextMenuStrip = .ContextMenuChannelGrid
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lbl_T3_LevelIndicatorLabel(i), "Click right mousebutton for channel context menu.")
                Else
                    .MainToolTip.SetToolTip(lbl_T3_LevelIndicatorLabel(i), "Hier mit der rechten Maustaste klicken, um das Kanal Kontextmenü anzuzeigen.")
                End If
                lbl_T3_LevelIndicatorLabel(i).Text = "L/R"
                AddHandler lbl_T3_LevelIndicatorLabel(i).MouseDown, AddressOf Label_T3_LevelIndicatorLabel_MouseDown
            Next
        End With
    End Sub


    ''' <summary>
    ''' Adds the play button per slot, copying appearance from the template, including flat-style
    ''' colours and the caption.
    ''' </summary>
    Private Sub Add_PlayButton_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                btn_T3_Play(i) = New Button
                pnl_T3_Channel(i).Controls.Add(btn_T3_Play(i))
                btn_T3_Play(i).Top = .btn_T3_Play_Template.Top
                btn_T3_Play(i).Left = .btn_T3_Play_Template.Left
                btn_T3_Play(i).Width = .btn_T3_Play_Template.Width
                btn_T3_Play(i).Height = .btn_T3_Play_Template.Height
                btn_T3_Play(i).BackColor = .btn_T3_Play_Template.BackColor
                btn_T3_Play(i).Font = .btn_T3_Play_Template.Font
                btn_T3_Play(i).TextAlign = .btn_T3_Play_Template.TextAlign
                btn_T3_Play(i).Cursor = .btn_T3_Play_Template.Cursor
                btn_T3_Play(i).FlatStyle = .btn_T3_Play_Template.FlatStyle
                btn_T3_Play(i).UseVisualStyleBackColor = .btn_T3_Play_Template.UseVisualStyleBackColor
                btn_T3_Play(i).FlatAppearance.CheckedBackColor = .btn_T3_Play_Template.FlatAppearance.CheckedBackColor
                btn_T3_Play(i).FlatAppearance.BorderColor = .btn_T3_Play_Template.FlatAppearance.BorderColor
                btn_T3_Play(i).FlatAppearance.BorderSize = .btn_T3_Play_Template.FlatAppearance.BorderSize
                btn_T3_Play(i).FlatAppearance.MouseDownBackColor = .btn_T3_Play_Template.FlatAppearance.MouseDownBackColor
                btn_T3_Play(i).FlatAppearance.MouseOverBackColor = .btn_T3_Play_Template.FlatAppearance.MouseOverBackColor
                btn_T3_Play(i).ForeColor = .btn_T3_Play_Template.ForeColor
                btn_T3_Play(i).Text = .btn_T3_Play_Template.Text
                btn_T3_Play(i).Tag = i
                ' Play uses mouse down and up rather than Click, so press and release reach the
                ' program as separate calls.
                AddHandler btn_T3_Play(i).MouseDown, AddressOf Button_T3_Play_MouseDown
                AddHandler btn_T3_Play(i).MouseUp, AddressOf Button_T3_Play_MouseUp
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the per-slot info box; edits are committed with Enter through the PreviewKeyDown/KeyUp
    ''' pair.
    ''' </summary>
    Private Sub Add_Info_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                txt_T3_Info(i) = New TextBox
                pnl_T3_Channel(i).Controls.Add(txt_T3_Info(i))
                txt_T3_Info(i).Top = .txt_T3_Info_Template.Top
                txt_T3_Info(i).Left = .txt_T3_Info_Template.Left
                txt_T3_Info(i).Width = .txt_T3_Info_Template.Width
                txt_T3_Info(i).Height = .txt_T3_Info_Template.Height
                txt_T3_Info(i).BackColor = .txt_T3_Info_Template.BackColor
                txt_T3_Info(i).Font = .txt_T3_Info_Template.Font
                txt_T3_Info(i).TextAlign = .txt_T3_Info_Template.TextAlign
                txt_T3_Info(i).BorderStyle = .txt_T3_Info_Template.BorderStyle
                txt_T3_Info(i).Multiline = .txt_T3_Info_Template.Multiline
                txt_T3_Info(i).Cursor = .txt_T3_Info_Template.Cursor
                txt_T3_Info(i).ReadOnly = .txt_T3_Info_Template.ReadOnly
                txt_T3_Info(i).Cursor = .txt_T3_Info_Template.Cursor
                txt_T3_Info(i).Text = ""
                txt_T3_Info(i).Tag = i
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(txt_T3_Info(i), "Click here to change the info text")
                Else
                    .MainToolTip.SetToolTip(txt_T3_Info(i), "Hier klicken, um den Text der Infozeile zu ändern")
                End If
                ' PreviewKeyDown captures the text before the key is processed and KeyUp commits
                ' it, so both handlers belong together.
                AddHandler txt_T3_Info(i).PreviewKeyDown, AddressOf TextBox_T3_Info_PreviewKeyDown
                AddHandler txt_T3_Info(i).KeyUp, AddressOf TextBox_T3_Info_KeyUp
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the Restart box; the Loop, Pause, Hold, Jump, Autostart, Cue and Range builders below
    ''' follow the same steps: copy layout from their own template, set the caption, start
    ''' unchecked, tag with the slot and wire Click.
    ''' </summary>
    Private Sub Add_Restart_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Restart(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Restart(i))
                chk_T3_Restart(i).Top = .chk_T3_Restart_Template.Top
                chk_T3_Restart(i).Left = .chk_T3_Restart_Template.Left
                chk_T3_Restart(i).Width = .chk_T3_Restart_Template.Width
                chk_T3_Restart(i).Height = .chk_T3_Restart_Template.Height
                chk_T3_Restart(i).BackColor = .chk_T3_Restart_Template.BackColor
                chk_T3_Restart(i).Font = .chk_T3_Restart_Template.Font
                chk_T3_Restart(i).CheckAlign = .chk_T3_Restart_Template.CheckAlign
                chk_T3_Restart(i).AutoSize = .chk_T3_Restart_Template.AutoSize
                chk_T3_Restart(i).Cursor = .chk_T3_Restart_Template.Cursor
                chk_T3_Restart(i).Text = "Restart"
                chk_T3_Restart(i).Checked = False
                chk_T3_Restart(i).Tag = i
                ' Click is wired rather than CheckedChanged, so code that sets Checked, as the
                ' T3_Set_* methods do, does not loop back into SetRestart.
                AddHandler chk_T3_Restart(i).Click, AddressOf Checkbox_T3_Restart_Clicked
            Next
        End With
    End Sub

    Private Sub Add_Loop_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Loop(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Loop(i))
                chk_T3_Loop(i).Top = .chk_T3_Loop_Template.Top
                chk_T3_Loop(i).Left = .chk_T3_Loop_Template.Left
                chk_T3_Loop(i).Width = .chk_T3_Loop_Template.Width
                chk_T3_Loop(i).Height = .chk_T3_Loop_Template.Height
                chk_T3_Loop(i).BackColor = .chk_T3_Loop_Template.BackColor
                chk_T3_Loop(i).Font = .chk_T3_Loop_Template.Font
                chk_T3_Loop(i).CheckAlign = .chk_T3_Loop_Template.CheckAlign
                chk_T3_Loop(i).AutoSize = .chk_T3_Loop_Template.AutoSize
                chk_T3_Loop(i).Cursor = .chk_T3_Loop_Template.Cursor
                chk_T3_Loop(i).Text = "Loop"
                chk_T3_Loop(i).Checked = False
                chk_T3_Loop(i).Tag = i
                AddHandler chk_T3_Loop(i).Click, AddressOf Checkbox_T3_Loop_Clicked
            Next
        End With
    End Sub

    Private Sub Add_Pause_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Pause(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Pause(i))
                chk_T3_Pause(i).Top = .chk_T3_Pause_Template.Top
                chk_T3_Pause(i).Left = .chk_T3_Pause_Template.Left
                chk_T3_Pause(i).Width = .chk_T3_Pause_Template.Width
                chk_T3_Pause(i).Height = .chk_T3_Pause_Template.Height
                chk_T3_Pause(i).BackColor = .chk_T3_Pause_Template.BackColor
                chk_T3_Pause(i).Font = .chk_T3_Pause_Template.Font
                chk_T3_Pause(i).CheckAlign = .chk_T3_Pause_Template.CheckAlign
                chk_T3_Pause(i).AutoSize = .chk_T3_Pause_Template.AutoSize
                chk_T3_Pause(i).Cursor = .chk_T3_Pause_Template.Cursor
                chk_T3_Pause(i).Text = "Pause"
                chk_T3_Pause(i).Checked = False
                chk_T3_Pause(i).Tag = i
                AddHandler chk_T3_Pause(i).Click, AddressOf Checkbox_T3_Pause_Clicked
            Next
        End With
    End Sub

    Private Sub Add_Hold_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Hold(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Hold(i))
                chk_T3_Hold(i).Top = .chk_T3_Hold_Template.Top
                chk_T3_Hold(i).Left = .chk_T3_Hold_Template.Left
                chk_T3_Hold(i).Width = .chk_T3_Hold_Template.Width
                chk_T3_Hold(i).Height = .chk_T3_Hold_Template.Height
                chk_T3_Hold(i).BackColor = .chk_T3_Hold_Template.BackColor
                chk_T3_Hold(i).Font = .chk_T3_Hold_Template.Font
                chk_T3_Hold(i).CheckAlign = .chk_T3_Hold_Template.CheckAlign
                chk_T3_Hold(i).AutoSize = .chk_T3_Hold_Template.AutoSize
                chk_T3_Hold(i).Cursor = .chk_T3_Hold_Template.Cursor
                chk_T3_Hold(i).Text = "Play while hold"
                chk_T3_Hold(i).Checked = False
                chk_T3_Hold(i).Tag = i
                AddHandler chk_T3_Hold(i).Click, AddressOf Checkbox_T3_Hold_Clicked
            Next
        End With
    End Sub

    Private Sub Add_Jump_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Jump(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Jump(i))
                chk_T3_Jump(i).Top = .chk_T3_Jump_Template.Top
                chk_T3_Jump(i).Left = .chk_T3_Jump_Template.Left
                chk_T3_Jump(i).Width = .chk_T3_Jump_Template.Width
                chk_T3_Jump(i).Height = .chk_T3_Jump_Template.Height
                chk_T3_Jump(i).BackColor = .chk_T3_Jump_Template.BackColor
                chk_T3_Jump(i).Font = .chk_T3_Jump_Template.Font
                chk_T3_Jump(i).CheckAlign = .chk_T3_Jump_Template.CheckAlign
                chk_T3_Jump(i).AutoSize = .chk_T3_Jump_Template.AutoSize
                chk_T3_Jump(i).Cursor = .chk_T3_Jump_Template.Cursor
                chk_T3_Jump(i).Text = "Jump to next"
                chk_T3_Jump(i).Checked = False
                chk_T3_Jump(i).Tag = i
                AddHandler chk_T3_Jump(i).Click, AddressOf Checkbox_T3_Jump_Clicked
            Next
        End With
    End Sub

    Private Sub Add_Autostart_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Autostart(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Autostart(i))
                chk_T3_Autostart(i).Top = .chk_T3_Autostart_Template.Top
                chk_T3_Autostart(i).Left = .chk_T3_Autostart_Template.Left
                chk_T3_Autostart(i).Width = .chk_T3_Autostart_Template.Width
                chk_T3_Autostart(i).Height = .chk_T3_Autostart_Template.Height
                chk_T3_Autostart(i).BackColor = .chk_T3_Autostart_Template.BackColor
                chk_T3_Autostart(i).Font = .chk_T3_Autostart_Template.Font
                chk_T3_Autostart(i).CheckAlign = .chk_T3_Autostart_Template.CheckAlign
                chk_T3_Autostart(i).AutoSize = .chk_T3_Autostart_Template.AutoSize
                chk_T3_Autostart(i).Cursor = .chk_T3_Autostart_Template.Cursor
                chk_T3_Autostart(i).Text = "Autostart"
                chk_T3_Autostart(i).Checked = False
                chk_T3_Autostart(i).Tag = i
                AddHandler chk_T3_Autostart(i).Click, AddressOf Checkbox_T3_Autostart_Clicked
            Next
        End With
    End Sub


    Private Sub Add_Cue_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Cue(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Cue(i))
                chk_T3_Cue(i).Top = .chk_T3_Cue_Template.Top
                chk_T3_Cue(i).Left = .chk_T3_Cue_Template.Left
                chk_T3_Cue(i).Width = .chk_T3_Cue_Template.Width
                chk_T3_Cue(i).Height = .chk_T3_Cue_Template.Height
                chk_T3_Cue(i).BackColor = .chk_T3_Cue_Template.BackColor
                chk_T3_Cue(i).Font = .chk_T3_Cue_Template.Font
                chk_T3_Cue(i).CheckAlign = .chk_T3_Cue_Template.CheckAlign
                chk_T3_Cue(i).AutoSize = .chk_T3_Cue_Template.AutoSize
                chk_T3_Cue(i).Cursor = .chk_T3_Cue_Template.Cursor
                chk_T3_Cue(i).Text = "Cue"
                chk_T3_Cue(i).Checked = False
                chk_T3_Cue(i).Tag = i
                AddHandler chk_T3_Cue(i).Click, AddressOf Checkbox_T3_Cue_Clicked
            Next
        End With
    End Sub


    Private Sub Add_Range_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                chk_T3_Range(i) = New CheckBox
                pnl_T3_Channel(i).Controls.Add(chk_T3_Range(i))
                chk_T3_Range(i).Top = .chk_T3_Range_Template.Top
                chk_T3_Range(i).Left = .chk_T3_Range_Template.Left
                chk_T3_Range(i).Width = .chk_T3_Range_Template.Width
                chk_T3_Range(i).Height = .chk_T3_Range_Template.Height
                chk_T3_Range(i).BackColor = .chk_T3_Range_Template.BackColor
                chk_T3_Range(i).Font = .chk_T3_Range_Template.Font
                chk_T3_Range(i).CheckAlign = .chk_T3_Range_Template.CheckAlign
                chk_T3_Range(i).AutoSize = .chk_T3_Range_Template.AutoSize
                chk_T3_Range(i).Cursor = .chk_T3_Range_Template.Cursor
                chk_T3_Range(i).Text = "Range"
                chk_T3_Range(i).Checked = False
                chk_T3_Range(i).Tag = i
                AddHandler chk_T3_Range(i).Click, AddressOf Checkbox_T3_Range_Clicked
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the static "Length: " caption; clicking it only selects the channel.
    ''' </summary>
    Private Sub Add_Length_Labels_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_LengthLabel(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_LengthLabel(i))
                lbl_T3_LengthLabel(i).Top = .lbl_T3_LengthLabel_Template.Top
                lbl_T3_LengthLabel(i).Left = .lbl_T3_LengthLabel_Template.Left
                lbl_T3_LengthLabel(i).Width = .lbl_T3_LengthLabel_Template.Width
                lbl_T3_LengthLabel(i).Height = .lbl_T3_LengthLabel_Template.Height
                lbl_T3_LengthLabel(i).Font = .lbl_T3_LengthLabel_Template.Font
                lbl_T3_LengthLabel(i).TextAlign = .lbl_T3_LengthLabel_Template.TextAlign
                lbl_T3_LengthLabel(i).AutoSize = .lbl_T3_LengthLabel_Template.AutoSize
                lbl_T3_LengthLabel(i).Text = "Length: "
                lbl_T3_LengthLabel(i).Tag = i
                AddHandler lbl_T3_LengthLabel(i).MouseDown, AddressOf Label_T3_LengthLabel_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the Position/Countdown caption, which toggles the display mode on click.
    ''' </summary>
    Private Sub Add_Position_Labels_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_PositionLabel(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_PositionLabel(i))
                lbl_T3_PositionLabel(i).Top = .lbl_T3_PositionLabel_Template.Top
                lbl_T3_PositionLabel(i).Left = .lbl_T3_PositionLabel_Template.Left
                lbl_T3_PositionLabel(i).Width = .lbl_T3_PositionLabel_Template.Width
                lbl_T3_PositionLabel(i).Height = .lbl_T3_PositionLabel_Template.Height
                lbl_T3_PositionLabel(i).Font = .lbl_T3_PositionLabel_Template.Font
                lbl_T3_PositionLabel(i).TextAlign = .lbl_T3_PositionLabel_Template.TextAlign
                lbl_T3_PositionLabel(i).AutoSize = .lbl_T3_PositionLabel_Template.AutoSize
                lbl_T3_PositionLabel(i).Cursor = .lbl_T3_PositionLabel_Template.Cursor
                lbl_T3_PositionLabel(i).Tag = i
                lbl_T3_PositionLabel(i).Text = "Position:"
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lbl_T3_PositionLabel(i), "Click here to select 'Position' or 'Countdown' display")
                Else
                    .MainToolTip.SetToolTip(lbl_T3_PositionLabel(i), "Hier klicken, um 'Position' oder 'Countdown' Anzeige auszuwählen")
                End If
                AddHandler lbl_T3_PositionLabel(i).MouseDown, AddressOf Label_T3_PositionLabel_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the length readout, starting at "00:00:00" until a bank fill writes the real value.
    ''' </summary>
    Private Sub Add_Length_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_Length(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_Length(i))
                lbl_T3_Length(i).Top = .lbl_T3_Length_Template.Top
                lbl_T3_Length(i).Left = .lbl_T3_Length_Template.Left
                lbl_T3_Length(i).Width = .lbl_T3_Length_Template.Width
                lbl_T3_Length(i).Height = .lbl_T3_Length_Template.Height
                lbl_T3_Length(i).Font = .lbl_T3_Length_Template.Font
                lbl_T3_Length(i).TextAlign = .lbl_T3_Length_Template.TextAlign
                lbl_T3_Length(i).ForeColor = .lbl_T3_Length_Template.ForeColor
                lbl_T3_Length(i).BackColor = .lbl_T3_Length_Template.BackColor
                lbl_T3_Length(i).BorderStyle = .lbl_T3_Length_Template.BorderStyle
                lbl_T3_Length(i).Text = "00:00:00"
                lbl_T3_Length(i).Tag = i
                AddHandler lbl_T3_Length(i).MouseDown, AddressOf Label_T3_Length_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the position readout; a left click opens the time-locate dialog.
    ''' </summary>
    Private Sub Add_Position_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_Position(i) = New Label
                pnl_T3_Channel(i).Controls.Add(lbl_T3_Position(i))
                lbl_T3_Position(i).Top = .lbl_T3_Position_Template.Top
                lbl_T3_Position(i).Left = .lbl_T3_Position_Template.Left
                lbl_T3_Position(i).Width = .lbl_T3_Position_Template.Width
                lbl_T3_Position(i).Height = .lbl_T3_Position_Template.Height
                lbl_T3_Position(i).Font = .lbl_T3_Position_Template.Font
                lbl_T3_Position(i).TextAlign = .lbl_T3_Position_Template.TextAlign
                lbl_T3_Position(i).ForeColor = .lbl_T3_Position_Template.ForeColor
                lbl_T3_Position(i).BackColor = .lbl_T3_Position_Template.BackColor
                lbl_T3_Position(i).BorderStyle = .lbl_T3_Position_Template.BorderStyle
                lbl_T3_Position(i).Cursor = .lbl_T3_Position_Template.Cursor
                lbl_T3_Position(i).Text = "00:00:00"
                lbl_T3_Position(i).Tag = i
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lbl_T3_Position(i), "Click here to jump to a timecode position")
                Else
                    .MainToolTip.SetToolTip(lbl_T3_Position(i), "Hier klicken, um zu einer Zeitposition zu springen")
                End If
                AddHandler lbl_T3_Position(i).MouseDown, AddressOf Label_T3_Position_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the position slider, copying range, step sizes and ticks from the template.
    ''' </summary>
    Private Sub Add_PositionSlider_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                trb_T3_PositionSlider(i) = New TrackBar
                pnl_T3_Channel(i).Controls.Add(trb_T3_PositionSlider(i))
                trb_T3_PositionSlider(i).Top = .trb_T3_PositionSlider_Template.Top
                trb_T3_PositionSlider(i).Left = .trb_T3_PositionSlider_Template.Left
                trb_T3_PositionSlider(i).Left = .trb_T3_PositionSlider_Template.Left
                trb_T3_PositionSlider(i).Width = .trb_T3_PositionSlider_Template.Width
                trb_T3_PositionSlider(i).Minimum = .trb_T3_PositionSlider_Template.Minimum
                trb_T3_PositionSlider(i).Maximum = .trb_T3_PositionSlider_Template.Maximum
                trb_T3_PositionSlider(i).SmallChange = .trb_T3_PositionSlider_Template.SmallChange
                trb_T3_PositionSlider(i).LargeChange = .trb_T3_PositionSlider_Template.LargeChange
                trb_T3_PositionSlider(i).Cursor = .trb_T3_PositionSlider_Template.Cursor
                trb_T3_PositionSlider(i).TickStyle = .trb_T3_PositionSlider_Template.TickStyle
                trb_T3_PositionSlider(i).TickFrequency = .trb_T3_PositionSlider_Template.TickFrequency
                trb_T3_PositionSlider(i).Tag = i
                ' MouseDown and MouseUp bracket a drag (guard on, seek, guard off), Scroll
                ' previews the target time, and MouseWheel seeks at once.
                AddHandler trb_T3_PositionSlider(i).MouseDown, AddressOf Trackbar_T3_PositionSlider_MouseDown
                AddHandler trb_T3_PositionSlider(i).MouseUp, AddressOf Trackbar_T3_PositionSlider_MouseUp
                AddHandler trb_T3_PositionSlider(i).Scroll, AddressOf Trackbar_T3_PositionSlider_Scroll
                AddHandler trb_T3_PositionSlider(i).MouseWheel, AddressOf Trackbar_T3_MouseWheel
            Next
        End With

    End Sub

    ''' <summary>
    ''' Adds the soundlist per slot; IntegralHeight off keeps the template height exact, and
    ''' OwnerDrawFixed hands all painting to Listbox_T3_Soundlist_DrawItem.
    ''' </summary>
    Private Sub Add_Soundlist_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lst_T3_Soundlist(i) = New ListBox
                pnl_T3_Channel(i).Controls.Add(lst_T3_Soundlist(i))
                lst_T3_Soundlist(i).Top = .lst_T3_Soundlist_Template.Top
                lst_T3_Soundlist(i).Left = .lst_T3_Soundlist_Template.Left
                lst_T3_Soundlist(i).Width = .lst_T3_Soundlist_Template.Width
                lst_T3_Soundlist(i).Height = .lst_T3_Soundlist_Template.Height
                lst_T3_Soundlist(i).BackColor = .lst_T3_Soundlist_Template.BackColor
                lst_T3_Soundlist(i).Font = .lst_T3_Soundlist_Template.Font
                lst_T3_Soundlist(i).BorderStyle = .lst_T3_Soundlist_Template.BorderStyle
                lst_T3_Soundlist(i).ContextMenuStrip = .lst_T3_Soundlist_Template.ContextMenuStrip
                lst_T3_Soundlist(i).Cursor = .lst_T3_Soundlist_Template.Cursor
                lst_T3_Soundlist(i).IntegralHeight = False
                lst_T3_Soundlist(i).ScrollAlwaysVisible = True
                lst_T3_Soundlist(i).SelectionMode = SelectionMode.One
                lst_T3_Soundlist(i).Tag = i
                lst_T3_Soundlist(i).DrawMode = DrawMode.OwnerDrawFixed
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(lst_T3_Soundlist(i), "Click right mousebutton for soundlist menu")
                Else
                    .MainToolTip.SetToolTip(lst_T3_Soundlist(i), "Hier mit der rechten Maustaste klicken, um das Soundlist Menü anzuzeigen")
                End If
                ' MouseDown loads the clicked entry, MouseMove maintains the overflow tooltip,
                ' DrawItem paints the markers, KeyUp handles arrow loading and Alt+arrow
                ' reordering.
                AddHandler lst_T3_Soundlist(i).MouseDown, AddressOf Listbox_T3_Soundlist_MouseDown
                AddHandler lst_T3_Soundlist(i).MouseMove, AddressOf Listbox_T3_Soundlist_MouseMove
                AddHandler lst_T3_Soundlist(i).DrawItem, AddressOf Listbox_T3_Soundlist_DrawItem
                AddHandler lst_T3_Soundlist(i).KeyUp, AddressOf Listbox_T3_Soundlist_KeyUp
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the Load Sound button; MouseDown selects the channel before Click opens the dialog, and
    ''' the dialog uses SelectedChannel.
    ''' </summary>
    Private Sub Add_LoadSound_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                btn_T3_LoadSound(i) = New Button
                pnl_T3_Channel(i).Controls.Add(btn_T3_LoadSound(i))
                btn_T3_LoadSound(i).Top = .btn_T3_LoadSound_Template.Top
                btn_T3_LoadSound(i).Left = .btn_T3_LoadSound_Template.Left
                btn_T3_LoadSound(i).Width = .btn_T3_LoadSound_Template.Width
                btn_T3_LoadSound(i).Height = .btn_T3_LoadSound_Template.Height
                btn_T3_LoadSound(i).BackColor = .btn_T3_LoadSound_Template.BackColor
                btn_T3_LoadSound(i).Font = .btn_T3_LoadSound_Template.Font
                btn_T3_LoadSound(i).TextAlign = .btn_T3_LoadSound_Template.TextAlign
                btn_T3_LoadSound(i).Cursor = .btn_T3_LoadSound_Template.Cursor
                btn_T3_LoadSound(i).FlatStyle = .btn_T3_LoadSound_Template.FlatStyle
                btn_T3_LoadSound(i).UseVisualStyleBackColor = .btn_T3_LoadSound_Template.UseVisualStyleBackColor
                btn_T3_LoadSound(i).FlatAppearance.CheckedBackColor = .btn_T3_LoadSound_Template.FlatAppearance.CheckedBackColor
                btn_T3_LoadSound(i).FlatAppearance.BorderColor = .btn_T3_LoadSound_Template.FlatAppearance.BorderColor
                btn_T3_LoadSound(i).FlatAppearance.BorderSize = .btn_T3_LoadSound_Template.FlatAppearance.BorderSize
                btn_T3_LoadSound(i).FlatAppearance.MouseDownBackColor = .btn_T3_LoadSound_Template.FlatAppearance.MouseDownBackColor
                btn_T3_LoadSound(i).FlatAppearance.MouseOverBackColor = .btn_T3_LoadSound_Template.FlatAppearance.MouseOverBackColor
                btn_T3_LoadSound(i).ForeColor = .btn_T3_LoadSound_Template.ForeColor
                btn_T3_LoadSound(i).Text = "Load Sound"
                btn_T3_LoadSound(i).Tag = i
                AddHandler btn_T3_LoadSound(i).MouseDown, AddressOf Button_T3_LoadSound_MouseDown
                AddHandler btn_T3_LoadSound(i).Click, AddressOf Button_T3_LoadSound_Clicked
            Next
        End With
    End Sub


    ''' <summary>
    ''' Adds the Groups box that hosts the slot's play/stop labels and up-downs.
    ''' </summary>
    Private Sub Add_Group_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                grp_T3_Group(i) = New GroupBox
                pnl_T3_Channel(i).Controls.Add(grp_T3_Group(i))
                grp_T3_Group(i).Top = .grp_T3_Groups_Template.Top
                grp_T3_Group(i).Left = .grp_T3_Groups_Template.Left
                grp_T3_Group(i).Width = .grp_T3_Groups_Template.Width
                grp_T3_Group(i).Height = .grp_T3_Groups_Template.Height
                grp_T3_Group(i).BackColor = .grp_T3_Groups_Template.BackColor
                grp_T3_Group(i).Text = "Groups"
                grp_T3_Group(i).Tag = i
                grp_T3_Group(i).ContextMenuStrip = .ContextMenuChannelGrid
                If UILanguage = "english" Then
                    .MainToolTip.SetToolTip(grp_T3_Group(i), "Click right mousebutton for channel context menu.")
                Else
                    .MainToolTip.SetToolTip(grp_T3_Group(i), "Hier mit der rechten Maustaste klicken, um das Kanal Kontextmenü anzuzeigen.")
                End If
                AddHandler grp_T3_Group(i).MouseDown, AddressOf Group_T3_PlayGroup_MouseDown
            Next
        End With
    End Sub

    Private Sub Add_PlayLabel_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_PlayLabel(i) = New Label
                ' Play/stop labels and up-downs are children of grp_T3_Group(i), so their Top and
                ' Left are relative to the group box.
                grp_T3_Group(i).Controls.Add(lbl_T3_PlayLabel(i))
                lbl_T3_PlayLabel(i).Top = .lbl_T3_PlayLabel_Template.Top
                lbl_T3_PlayLabel(i).Left = .lbl_T3_PlayLabel_Template.Left
                lbl_T3_PlayLabel(i).Width = .lbl_T3_PlayLabel_Template.Width
                lbl_T3_PlayLabel(i).Height = .lbl_T3_PlayLabel_Template.Height
                lbl_T3_PlayLabel(i).Font = .lbl_T3_PlayLabel_Template.Font
                lbl_T3_PlayLabel(i).TextAlign = .lbl_T3_PlayLabel_Template.TextAlign
                lbl_T3_PlayLabel(i).AutoSize = .lbl_T3_PlayLabel_Template.AutoSize
                lbl_T3_PlayLabel(i).Text = "Play: "
                lbl_T3_PlayLabel(i).Tag = i
                AddHandler lbl_T3_PlayLabel(i).MouseDown, AddressOf Label_T3_PlayGroup_MouseDown
            Next
        End With
    End Sub

    Private Sub Add_StopLabel_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                lbl_T3_StopLabel(i) = New Label
                grp_T3_Group(i).Controls.Add(lbl_T3_StopLabel(i))
                lbl_T3_StopLabel(i).Top = .lbl_T3_StopLabel_Template.Top
                lbl_T3_StopLabel(i).Left = .lbl_T3_StopLabel_Template.Left
                lbl_T3_StopLabel(i).Width = .lbl_T3_StopLabel_Template.Width
                lbl_T3_StopLabel(i).Height = .lbl_T3_StopLabel_Template.Height
                lbl_T3_StopLabel(i).Font = .lbl_T3_StopLabel_Template.Font
                lbl_T3_StopLabel(i).TextAlign = .lbl_T3_StopLabel_Template.TextAlign
                lbl_T3_StopLabel(i).AutoSize = .lbl_T3_StopLabel_Template.AutoSize
                lbl_T3_StopLabel(i).Text = "Stop:"
                lbl_T3_StopLabel(i).Tag = i
                AddHandler lbl_T3_StopLabel(i).MouseDown, AddressOf Label_T3_StopGroup_MouseDown
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the play-group up-down and fills it with items 0..32 of the template's list, 33
    ''' entries, so the template must hold at least that many.
    ''' </summary>
    Private Sub Add_PlayGroup_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                upd_T3_PlayGroup(i) = New DomainUpDown
                grp_T3_Group(i).Controls.Add(upd_T3_PlayGroup(i))
                upd_T3_PlayGroup(i).Top = .upd_T3_PlayGroup_Template.Top
                upd_T3_PlayGroup(i).Left = .upd_T3_PlayGroup_Template.Left
                upd_T3_PlayGroup(i).Width = .upd_T3_PlayGroup_Template.Width
                upd_T3_PlayGroup(i).Height = .upd_T3_PlayGroup_Template.Height
                upd_T3_PlayGroup(i).Font = .upd_T3_PlayGroup_Template.Font
                upd_T3_PlayGroup(i).TextAlign = .upd_T3_PlayGroup_Template.TextAlign
                upd_T3_PlayGroup(i).BackColor = .upd_T3_PlayGroup_Template.BackColor
                upd_T3_PlayGroup(i).ForeColor = .upd_T3_PlayGroup_Template.ForeColor
                upd_T3_PlayGroup(i).BorderStyle = .upd_T3_PlayGroup_Template.BorderStyle
                upd_T3_PlayGroup(i).AutoSize = .upd_T3_PlayGroup_Template.AutoSize
                upd_T3_PlayGroup(i).Cursor = .upd_T3_PlayGroup_Template.Cursor
                upd_T3_PlayGroup(i).ReadOnly = .upd_T3_PlayGroup_Template.ReadOnly
                upd_T3_PlayGroup(i).UpDownAlign = LeftRightAlignment.Right
                upd_T3_PlayGroup(i).Tag = i
                For iterator As Integer = 0 To 32
                    upd_T3_PlayGroup(i).Items.Add(.upd_T3_PlayGroup_Template.Items(iterator))
                Next
                ' Starts at "-", which has to be one of the copied items for the selection to
                ' take.
                upd_T3_PlayGroup(i).SelectedItem = "-"
                AddHandler upd_T3_PlayGroup(i).MouseDown, AddressOf UpDown_T3_PlayGroup_MouseDown
                ' SelectedItemChanged writes the choice back to the program; GotFocus keeps the
                ' control from holding keyboard focus.
                AddHandler upd_T3_PlayGroup(i).SelectedItemChanged, AddressOf UpDown_T3_PlayGroup_SelectedItemChanged
                AddHandler upd_T3_PlayGroup(i).GotFocus, AddressOf UpDown_T3_PlayGroup_GotFocus
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same construction as the play-group up-down, with its own template and handlers.
    ''' </summary>
    Private Sub Add_StopGroup_To_Panels()
        With MainForm
            For i As Integer = 1 To 8
                upd_T3_StopGroup(i) = New DomainUpDown
                grp_T3_Group(i).Controls.Add(upd_T3_StopGroup(i))
                upd_T3_StopGroup(i).Top = .upd_T3_StopGroup_Template.Top
                upd_T3_StopGroup(i).Left = .upd_T3_StopGroup_Template.Left
                upd_T3_StopGroup(i).Width = .upd_T3_StopGroup_Template.Width
                upd_T3_StopGroup(i).Height = .upd_T3_StopGroup_Template.Height
                upd_T3_StopGroup(i).Font = .upd_T3_StopGroup_Template.Font
                upd_T3_StopGroup(i).TextAlign = .upd_T3_StopGroup_Template.TextAlign
                upd_T3_StopGroup(i).BackColor = .upd_T3_StopGroup_Template.BackColor
                upd_T3_StopGroup(i).ForeColor = .upd_T3_StopGroup_Template.ForeColor
                upd_T3_StopGroup(i).BorderStyle = .upd_T3_StopGroup_Template.BorderStyle
                upd_T3_StopGroup(i).AutoSize = .upd_T3_StopGroup_Template.AutoSize
                upd_T3_StopGroup(i).Cursor = .upd_T3_StopGroup_Template.Cursor
                upd_T3_StopGroup(i).ReadOnly = .upd_T3_StopGroup_Template.ReadOnly
                upd_T3_StopGroup(i).UpDownAlign = LeftRightAlignment.Right
                upd_T3_StopGroup(i).Tag = i
                For iterator As Integer = 0 To 32
                    upd_T3_StopGroup(i).Items.Add(.upd_T3_StopGroup_Template.Items(iterator))
                Next
                upd_T3_StopGroup(i).SelectedItem = "-"
                AddHandler upd_T3_StopGroup(i).MouseDown, AddressOf UpDown_T3_StopGroup_MouseDown
                AddHandler upd_T3_StopGroup(i).SelectedItemChanged, AddressOf UpDown_T3_StopGroup_SelectedItemChanged
                AddHandler upd_T3_StopGroup(i).GotFocus, AddressOf UpDown_T3_StopGroup_GotFocus
            Next
        End With
    End Sub

    ''' <summary>
    ''' Switches the displayed bank: each radio button fixes start, end and offset, then the
    ''' channel-number labels are rewritten and every slot is refilled. A sender with an unknown
    ''' Name keeps the previous bank but still refreshes.
    ''' </summary>
    Private Sub Radiobutton_Channels_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim channel As Integer = 1
        Select Case CType(sender, RadioButton).Name
            Case "rbtn_Channels_1to8"
                ' Each offset is start - 1, keeping slot = channel - offset within 1..8.
                T3_start_channel = 1 : T3_end_channel = 8 : T3_channel_offset = 0
            Case "rbtn_Channels_9to16"
                T3_start_channel = 9 : T3_end_channel = 16 : T3_channel_offset = 8
            Case "rbtn_Channels_17to24"
                T3_start_channel = 17 : T3_end_channel = 24 : T3_channel_offset = 16
            Case "rbtn_Channels_25to32"
                T3_start_channel = 25 : T3_end_channel = 32 : T3_channel_offset = 24
            Case "rbtn_Channels_33to40"
                T3_start_channel = 33 : T3_end_channel = 40 : T3_channel_offset = 32
            Case "rbtn_Channels_41to48"
                T3_start_channel = 41 : T3_end_channel = 48 : T3_channel_offset = 40
            Case "rbtn_Channels_49to56"
                T3_start_channel = 49 : T3_end_channel = 56 : T3_channel_offset = 48
            Case "rbtn_Channels_57to64"
                T3_start_channel = 57 : T3_end_channel = 64 : T3_channel_offset = 56
        End Select
        ' e.g. bank 41-48: slot 3 gets the label "43".
        For channel = T3_start_channel To T3_end_channel
            lbl_T3_Channelnumber(channel - T3_channel_offset).Text = channel.ToString
        Next
        ' Refilling also reapplies the panel highlight for SelectedChannel, which may lie outside
        ' the new bank.
        T3_Fill_All_Channel_Parameters()
    End Sub

    ''' <summary>
    ''' Tag slot plus offset gives the absolute channel; SelectChannel runs only when it differs
    ''' from SelectedChannel, and the other select-on-click handlers below use the same test.
    ''' </summary>
    Private Sub Panel_T3_Channels_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Panel).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Panel).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Label_T3_Channelnumber_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Label_T3_LevelIndicatorLabel_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    ''' <summary>
    ''' Indicator labels carry the absolute channel in Tag, so no offset is added here.
    ''' </summary>
    Private Sub Label_T3_LevelIndicator_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) Then
            SelectChannel(CType(CType(sender, Label).Tag, Short))
        End If
    End Sub

    ''' <summary>
    ''' Enter without Ctrl stores the box's text in text_input before the box handles the key.
    ''' </summary>
    Private Sub TextBox_T3_Info_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If e.KeyCode = Keys.Enter And Not e.Control Then
            text_input = txt_T3_Info(CType(CType(sender, TextBox).Tag, Integer)).Text
        End If
    End Sub


    ''' <summary>
    ''' Commits the info text on Enter without Ctrl: stores text_input in Preset_TempBuffer and the
    ''' grid, puts it back in the box, sends it to JLC remotes and the TR-3 display when enabled,
    ''' then moves focus to the slot's soundlist.
    ''' </summary>
    Private Sub TextBox_T3_Info_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If Not e.Control Then
                Dim icall As Short = CType(CType(sender, TextBox).Tag, Short) + T3_channel_offset
                ' Preset_TempBuffer is written first; the grid and remote calls read the stored
                ' value back.
                Preset_TempBuffer.Info(icall) = text_input
                SfGridWrite.Set_Info(icall, Preset_TempBuffer.Info(icall))
                ' Restores the text captured in PreviewKeyDown, undoing whatever the Enter
                ' keystroke changed in the box.
                txt_T3_Info(CType(CType(sender, TextBox).Tag, Integer)).Text = text_input
                ' Remotes get the info text only when both JLC options are checked in Preferences.
                If Preferences.chkJLCEnabled.Checked = True And Preferences.chkJLCUseInfoText.Checked = True Then
                    JLCRemotes.SendSoundname(icall, Preset_TempBuffer.Info(icall))
                End If
                ' The TR-3 display gets a single line: each vbNewLine in the info text becomes a
                ' space.
                If Preferences.chkTREnabled.Checked = True And ComMode = "TR-3" Then
                    Draw_Channel_Name(icall, Preset_TempBuffer.Info(icall).Replace(vbNewLine, " "))
                End If
                ' Focus leaves the info box so later key presses go to the soundlist.
                lst_T3_Soundlist(CType(CType(sender, TextBox).Tag, Short)).Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The press goes to PlayButtonPressed before the channel is selected, so playback is triggered
    ''' first.
    ''' </summary>
    Private Sub Button_T3_Play_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*************************************************************************************************************************************
        Dim icall As Short = CType(CType(sender, Button).Tag, Short) + T3_channel_offset
        '*************************************************************************************************************************************
        PlayButtonPressed(icall)
        '*************************************************************************************************************************************
        If SelectedChannel <> CType(CType(sender, Button).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Button).Tag, Short) + T3_channel_offset)
        End If
    End Sub


    ''' <summary>
    ''' Pairs with the mouse-down handler; WinForms sends MouseUp to the control that captured the
    ''' mouse, so the release is reported even if the pointer left the button.
    ''' </summary>
    Private Sub Button_T3_Play_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*************************************************************************************************************************************
        Dim icall As Short = CType(CType(sender, Button).Tag, Short) + T3_channel_offset
        '*************************************************************************************************************************************
        PlayButtonReleased(icall)
    End Sub

    ''' <summary>
    ''' Reads the slot's checkbox, passes the new state to SetRestart for the absolute channel, then
    ''' copies Preset_TempBuffer.Restart to the grid; the Loop, Pause, Hold, Jump, Autostart and
    ''' Range handlers follow the same order.
    ''' </summary>
    Private Sub Checkbox_T3_Restart_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetRestart(icall, chk_T3_Restart(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        ' The grid gets the buffered value, not the checkbox, so it shows whatever SetRestart
        ' stored.
        SfGridWrite.Set_Restart(icall, Preset_TempBuffer.Restart(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub


    Private Sub Checkbox_T3_Loop_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetLoop(icall, chk_T3_Loop(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Loop(icall, Preset_TempBuffer.Looped(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
    End Sub

    Private Sub Checkbox_T3_Pause_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetPause(icall, chk_T3_Pause(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Pause(icall, Preset_TempBuffer.Pause(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Checkbox_T3_Hold_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetHold(icall, chk_T3_Hold(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Hold(icall, Preset_TempBuffer.Hold(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Checkbox_T3_Jump_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetJump(icall, chk_T3_Jump(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Jump(icall, Preset_TempBuffer.Jump(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Checkbox_T3_Autostart_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetAuto(icall, chk_T3_Autostart(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Auto(icall, Preset_TempBuffer.Auto(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    ''' <summary>
    ''' Cue does not store the checkbox state directly: unchecking resets an existing positive
    ''' cue-in point, checking asks ADJS_FindCueInPoint to locate one.
    ''' </summary>
    Private Sub Checkbox_T3_Cue_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        ' Unchecking with no positive cue point does nothing further.
        If chk_T3_Cue(CType(CType(sender, CheckBox).Tag, Integer)).Checked = False Then
            If Preset_TempBuffer.CueInPoint(icall) > 0 Then ADJS_ResetCueInPoint(icall)
        Else
            ADJS_FindCueInPoint(icall, False)
        End If
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub


    Private Sub Checkbox_T3_Range_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset
        SetRange(icall, chk_T3_Range(CType(CType(sender, CheckBox).Tag, Integer)).Checked)
        SfGridWrite.Set_Range(icall, Preset_TempBuffer.RangeEnabled(icall))
        If SelectedChannel <> CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, CheckBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Label_T3_LengthLabel_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    ''' <summary>
    ''' Clicking any slot's position caption flips T3_show_countdown for all eight slots at once.
    ''' </summary>
    Private Sub Label_T3_PositionLabel_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
        T3_show_countdown = Not T3_show_countdown
        T3_Set_Position_Labels()
    End Sub

    Private Sub Label_T3_Length_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    ''' <summary>
    ''' Selection happens first, then a left click opens LocateTime.
    ''' </summary>
    Private Sub Label_T3_Position_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
        If Control.MouseButtons = MouseButtons.Left Then LocateTime.Show()
    End Sub

    ''' <summary>
    ''' Selects the channel and loads the clicked entry; with UseLoadDelay the load is deferred, the
    ''' 50 ms timer started once and T3_SoundList_KeyPressTime refreshed on each click.
    ''' </summary>
    Private Sub Listbox_T3_Soundlist_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tag is the slot; ch + offset is the channel.
        Dim ch As Short = CShort(CType(sender, ListBox).Tag)
        If SelectedChannel <> ch + T3_channel_offset Then
            SelectChannel(ch + T3_channel_offset)
        End If
        ' Records the listbox that raised the event; the immediate load below reads its
        ' SelectedIndex.
        T3_SelectedListbox = CType(sender, ListBox)
        If UseLoadDelay = True Then
            If MainForm.T3_SoundListTimer.Enabled = False Then
                ' Interval and start are set only when the timer is idle, so rapid clicks do not
                ' restart it.
                MainForm.T3_SoundListTimer.Interval = 50
                MainForm.T3_SoundListTimer.Enabled = True
                MainForm.T3_SoundListTimer.Start()
            End If
            ' The stamp is updated on every click, even while the timer already runs.
            T3_SoundList_KeyPressTime = My.Computer.Clock.TickCount
        Else
            LoadSoundBasedOnIndex(CType(ch + T3_channel_offset, Short), T3_SelectedListbox.SelectedIndex, True, True, False)
            ' Auto cues for the channel are refreshed after each immediate load.
            CueList.UpdateChannelAutoCues(CType(ch + T3_channel_offset, Short))
        End If
    End Sub

    ''' <summary>
    ''' Shows the full entry text as a tooltip when it is wider than the list; narrower entries,
    ''' empty space and moves with a button held give an empty tooltip.
    ''' </summary>
    Private Sub Listbox_T3_Soundlist_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ch As Short = CType(CType(sender, ListBox).Tag, Short)
        Dim tt As String = ""
        If (e.Button = Windows.Forms.MouseButtons.None) Then
            Dim lb As ListBox = lst_T3_Soundlist(ch)
            Dim location As Point = lb.PointToClient(Cursor.Position)
            ' IndexFromPoint returns ListBox.NoMatches (-1) when the pointer is below the last
            ' item.
            Dim index As Integer = lb.IndexFromPoint(location)
            If (index >= 0) Then
                Dim itemText As String = lb.Items(index).ToString()
                Dim width As Integer
                Using g As Graphics = lb.CreateGraphics()
                    ' GenericTypographic measures without extra padding, so the width compares
                    ' closely with ClientRectangle.Width.
                    width = CInt(g.MeasureString(itemText, lb.Font, 0, StringFormat.GenericTypographic).Width)
                End Using
                If (width > lb.ClientRectangle.Width) Then
                    tt = itemText
                End If
            End If
        End If
        If SoundlistToolTip.GetToolTip(lst_T3_Soundlist(ch)) = tt Then Exit Sub ' Verhindert permanentes Feuern des MouseMove-Events bei Laden über Netzwerkpfad, wenn der Cursor reglos über dem Listeneintrag stehen bleibt.
        SoundlistToolTip.SetToolTip(lst_T3_Soundlist(ch), tt)
    End Sub

    ''' <summary>
    ''' Paints one soundlist entry: "(?)" entries in red with T3_Soundlist_Font_Missing, caption
    ''' entries containing "&gt;" in green with T3_Soundlist_Font_Caption, all others in the list's
    ''' font and colour.
    ''' </summary>
    Private Sub Listbox_T3_Soundlist_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Any drawing error skips the rest of the item.
        On Error GoTo out_of_range_error
        ' Index -1 is raised when there is no item to draw.
        If e.Index = -1 Then Exit Sub
        With lst_T3_Soundlist(CType(CType(sender, ListBox).Tag, Short))
            If Not .Items.Count > 0 Then Exit Sub
            Dim item_text As String = .Items(e.Index).ToString
            ' ItemHeight follows the current font height, so a font set through
            ' T3_Set_Soundlist_Font_And_Color also sets row height.
            .ItemHeight = .Font.Height
            e.DrawBackground()
            ' An entry containing both markers is drawn as missing, since "(?)" is tested first.
            If item_text.Contains("(?)") Then
                e.Graphics.DrawString(.Items(e.Index).ToString, T3_Soundlist_Font_Missing, Brushes.Red, e.Bounds)
            ElseIf item_text.Contains(">") Then
                e.Graphics.DrawString(.Items(e.Index).ToString, T3_Soundlist_Font_Caption, Brushes.Green, e.Bounds)
            Else
                ' e.ForeColor already reflects selection state, so selected plain rows use the
                ' highlight text colour.
                Using fore_brush As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(.Items(e.Index).ToString, e.Font, fore_brush, e.Bounds)
                End Using
            End If
            e.DrawFocusRectangle()
        End With
out_of_range_error:
    End Sub

    ''' <summary>
    ''' Handles soundlist keys: Alt+Up/Down moves the selected channel's sound within the list,
    ''' plain Up/Down loads the newly selected entry (deferred under UseLoadDelay as on mouse-down),
    ''' other keys do nothing; errors jump to the end label.
    ''' </summary>
    Private Sub Listbox_T3_Soundlist_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo out_of_range_error
        T3_SelectedListbox = CType(sender, ListBox)
        If e.Alt Then
            Select Case e.KeyCode
                Case Keys.Up : Move_Sound_Up(SelectedChannel)
                Case Keys.Down : Move_Sound_Down(SelectedChannel)
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down
                    If UseLoadDelay = True Then
                        If MainForm.T3_SoundListTimer.Enabled = False Then
                            MainForm.T3_SoundListTimer.Interval = 50
                            MainForm.T3_SoundListTimer.Enabled = True
                            MainForm.T3_SoundListTimer.Start()
                        End If
                        T3_SoundList_KeyPressTime = My.Computer.Clock.TickCount
                    Else
                        ' The load targets Main.SelectedChannel, not the listbox's own slot.
                        LoadSoundBasedOnIndex(Main.SelectedChannel, T3_SelectedListbox.SelectedIndex, True, True, False)
                        CueList.UpdateChannelAutoCues(Main.SelectedChannel)
                    End If
                Case Else
                    Exit Sub
            End Select
        End If
out_of_range_error:
    End Sub

    ''' <summary>
    ''' Starts a drag: sets the guard to this slot so T3_Set_PositionSlider stops moving the thumb,
    ''' then selects the channel.
    ''' </summary>
    Private Sub Trackbar_T3_PositionSlider_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim trb_Sender As TrackBar = CType(sender, TrackBar)
        '*************************************************************************************************************************************
        Dim ch As Short = CType(trb_Sender.Tag, Short)
        slider_update_prohibited = ch
        If SelectedChannel <> ch + T3_channel_offset Then SelectChannel(ch + T3_channel_offset)
    End Sub

    ''' <summary>
    ''' Ends a drag: seeks a playing channel to the thumb's percentage and clears the guard; for a
    ''' stopped channel the thumb stays where it was dropped.
    ''' </summary>
    Private Sub Trackbar_T3_PositionSlider_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim trb_Sender As TrackBar = CType(sender, TrackBar)
        '*************************************************************************************************************************************
        Dim ch As Short = CType(trb_Sender.Tag, Short)
        Dim val As Short = CType(trb_Sender.Value, Short)
        '*************************************************************************************************************************************
        If FENNEVIA.ADJS_ChannelIsPlaying(ch + T3_channel_offset) Then
            FENNEVIA.ADJS_SetPlaybackPositionPercent(ch + T3_channel_offset, val)
        End If
        ' 0 matches no slot, so slider updates resume for all eight.
        slider_update_prohibited = 0
    End Sub

    ''' <summary>
    ''' Previews the time under the thumb while dragging without seeking; the seek happens on
    ''' mouse-up.
    ''' </summary>
    Private Sub Trackbar_T3_PositionSlider_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim trb_Sender As TrackBar = CType(sender, TrackBar)
        Dim ch As Short = CType(trb_Sender.Tag, Short)
        Dim val As Short = CType(trb_Sender.Value, Short)
        ' Length is in milliseconds; the slider value 100 is then clamped to 99 on the control,
        ' while val keeps the value read before the clamp.
        Dim sound_length As Integer = FENNEVIA.ADJS_GetSoundLengthMSec(ch + T3_channel_offset)
        '*************************************************************************************************************************************
        If val = 100 Then trb_Sender.Value = 99
        ' The preview is shown only for a playing channel, and overflow or division errors are
        ' caught so scrolling never throws out of the handler.
        Try
            If FENNEVIA.ADJS_ChannelIsPlaying(ch + T3_channel_offset) Then
                ' preview = length / 100 * val; e.g. 180000 ms at 25 gives 45000 ms, formatted by
                ' ADJS_ConvertMSToTimeString into the slot's position label.
                Dim preview_time_position_ms As Integer = CInt((sound_length / 100) * val)
                lbl_T3_Position(ch).Text = FENNEVIA.ADJS_ConvertMSToTimeString(preview_time_position_ms, True, False)
            End If
        Catch OverflowException As OverflowException
            DP("Overflow Exception in: Sub trb_T3_PositionSlider_Scroll")
        Catch DivideByZeroException As DivideByZeroException
            DP("Divide By Zero Exception in: Sub trb_T3_PositionSlider_Scroll")
        End Try
    End Sub

    ''' <summary>
    ''' Wheel over the slider seeks a playing channel at once to the value read, clamping 100 to 99
    ''' on the control as Scroll does.
    ''' </summary>
    Private Sub Trackbar_T3_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim trb_Sender As TrackBar = CType(sender, TrackBar)
        Dim ch As Short = CType(trb_Sender.Tag, Short)
        Dim val As Short = CType(trb_Sender.Value, Short)
        '*************************************************************************************************************************************
        If val = 100 Then trb_Sender.Value = 99
        If FENNEVIA.ADJS_ChannelIsPlaying(ch + T3_channel_offset) Then
            FENNEVIA.ADJS_SetPlaybackPositionPercent(ch + T3_channel_offset, val)
        End If
    End Sub

    Private Sub Button_T3_LoadSound_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Button).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Button).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    ''' <summary>
    ''' Opens the sound dialog for SelectedChannel; the Preferences radio choice picks loading one
    ''' sound or adding several to the soundlist, and with neither checked nothing opens.
    ''' </summary>
    Private Sub Button_T3_LoadSound_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*************************************************************************************************************************************
        If Preferences.rbtnLoadsOneSoundOnly.Checked = True Then
            OpenSoundWithDialog(SelectedChannel, SoundDirectory, False, True)
        ElseIf Preferences.rbtnAddsMultipleSoundsToSoundlist.Checked = True Then
            OpenSoundWithDialog(SelectedChannel, SoundDirectory, True, False)
        End If
    End Sub


    Private Sub UpDown_T3_PlayGroup_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub UpDown_T3_StopGroup_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Group_T3_PlayGroup_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, GroupBox).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, GroupBox).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Label_T3_PlayGroup_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub

    Private Sub Label_T3_StopGroup_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedChannel <> CType(CType(sender, Label).Tag, Short) + T3_channel_offset Then
            SelectChannel(CType(CType(sender, Label).Tag, Short) + T3_channel_offset)
        End If
    End Sub


    ''' <summary>
    ''' Passes the chosen play group for the absolute channel to SetPlayGroup and copies
    ''' Preset_TempBuffer.PlayGroup to the grid; also runs when code assigns SelectedItem a new
    ''' value.
    ''' </summary>
    Private Sub UpDown_T3_PlayGroup_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset
        SetPlayGroup(icall, CType(upd_T3_PlayGroup(CType(CType(sender, DomainUpDown).Tag, Integer)).SelectedItem, String), True)
        SfGridWrite.Set_PlayGroup(icall, Preset_TempBuffer.PlayGroup(icall))
    End Sub

    ''' <summary>
    ''' Toggling Enabled moves focus off the up-down as soon as it gets it, so it does not keep
    ''' keyboard focus.
    ''' </summary>
    Private Sub UpDown_T3_PlayGroup_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, DomainUpDown).Enabled = False
        CType(sender, DomainUpDown).Enabled = True
    End Sub

    ''' <summary>
    ''' Same as the play-group handler, for the stop group.
    ''' </summary>
    Private Sub UpDown_T3_StopGroup_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim icall As Short = CType(CType(sender, DomainUpDown).Tag, Short) + T3_channel_offset
        SetStopGroup(icall, CType(upd_T3_StopGroup(CType(CType(sender, DomainUpDown).Tag, Integer)).SelectedItem, String), True)
        SfGridWrite.Set_StopGroup(icall, Preset_TempBuffer.StopGroup(icall))
    End Sub

    Private Sub UpDown_T3_StopGroup_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, DomainUpDown).Enabled = False
        CType(sender, DomainUpDown).Enabled = True
    End Sub

End Module
