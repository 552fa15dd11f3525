' Keeps each channel's sound list in Preset_TempBuffer in step with the MainForm.lstSounds list
' box, the hosted SfGrid soundlists and the T3_Interface soundlists. Each entry is a path with an
' online flag. Entries containing ">" are captions and are shown verbatim, while offline files get
' a " (?)" suffix. Editing routines shift the parallel arrays by hand, shrink them with
' Redim_ChannelFileList, then reload the chosen entry through Audio.LoadSound and refresh the auto
' cues and sound info. Cut and copy stage entries in channel 0 of Preset_TempBuffer for
' Paste_Sound, and an empty list is a single slot whose path is "".
Option Strict Off
Option Explicit On

Imports System.Drawing

Module SoundList

    Public Soundlist_DragDropInProgress As Boolean = False
    Public Soundlist_DragDropIndex As Integer
    Public Soundlist_DragDropItem As String
    Public Soundlist_DragDropPath As String
    Public SoundList_KeyPressTime As Integer
    ''' <summary>
    ''' Italic copy of the list box font, rebuilt by Define_Special_Soundlist_Fonts whenever the
    ''' base font changes.
    ''' </summary>
    Public Soundlist_Font_Missing As Font
    ''' <summary>
    ''' Underlined copy of the list box font, rebuilt together with Soundlist_Font_Missing.
    ''' </summary>
    Public Soundlist_Font_Caption As Font

    ''' <summary>
    ''' Rebuilds the list box from one channel's list and highlights the entry at PathlistIndex. Any
    ''' runtime error jumps to the closing label and leaves without a report.
    ''' </summary>
    Public Sub FillSoundlist(ByVal channel As Short)

        On Error GoTo ErrorHandler


        ' The box is cleared before the emptiness test, so an empty channel ends with an empty box
        ' rather than the previous channel's rows.
        MainForm.lstSounds.Items.Clear()

        ' A "" path in slot 0 is the empty-list marker, so nothing is added for such a channel.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then

            For i As Integer = 0 To Preset_TempBuffer.ChannelFileListCount(channel) - 1

                If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then

                    If DisplayFullPath = True Then

                        MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                    Else
                        MainForm.lstSounds.Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))

                    End If


                Else

                    ' A caption has no file behind it, so it is never marked with " (?)" even
                    ' though its online flag is False.
                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") = True Then
                        MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))


                    Else
                        If DisplayFullPath = True Then
                            MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i) & " (?)")

                        Else
                            MainForm.lstSounds.Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")

                        End If

                    End If

                End If

            Next i

            ' PathlistIndex can point past the rebuilt rows; selecting it would raise an error, so
            ' the routine leaves with no selection.
            If MainForm.lstSounds.Items.Count - 1 < Preset_TempBuffer.PathlistIndex(channel) Then Exit Sub

            ' LoadedSoundFile "-" means nothing is loaded. In that state only a caption at
            ' PathlistIndex gets highlighted, so an unloaded file is not shown as selected.
            If Preset_TempBuffer.LoadedSoundFile(channel) <> "-" Or Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)).Contains(">") = True Then
                MainForm.lstSounds.SetSelected(Preset_TempBuffer.PathlistIndex(channel), True)
            End If

        End If

' Reached both by normal fall-through and by any error, and ends silently in both cases.
ErrorHandler:

    End Sub

    ''' <summary>
    ''' Clears a channel's whole list by building the channel in Preset_CopyBuffer and recalling it.
    ''' The preference decides whether the rest of the channel's settings survive.
    ''' </summary>
    Public Sub Remove_AllSounds(ByVal channel As Short)

        If Preferences.chkResetChannelWhenAllSoundsRemoved.Checked = True Then

            ' Full reset: the copy buffer channel is reset to defaults and recalled over the live
            ' channel, so the list goes along with every other setting.
            Preset_CopyBuffer.Reset_SingleChannel(channel, channel)
            Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

        Else

            ' List-only reset: the live channel is copied to the copy buffer with its list already
            ' empty, marked as having nothing loaded at position 0, and recalled, so the other
            ' settings are kept.
            Preset_TempBuffer.Reset_ChannelFileList(channel, channel)
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, channel, False)
            Preset_CopyBuffer.LoadedSoundFile(channel) = "-"
            Preset_CopyBuffer.PathlistIndex(channel) = 0
            Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

        End If

        ' Reselecting the channel redraws the form from the recalled state.
        SelectChannel(channel)

    End Sub

    ''' <summary>
    ''' Deletes every selected row of the list box from the list box, the hosted grid, the
    ''' T3_Interface list and the channel arrays. It then selects a neighbour and loads it, or
    ''' resets the channel when nothing is left.
    ''' </summary>
    Public Sub Remove_Range(ByVal channel As Short)

        On Error GoTo ErrorHandler

        Dim Old_Index As Integer

        ' In a multi-select list box SelectedIndex gives the lowest selected index, so Old_Index
        ' is where the first deleted row was.
        Old_Index = MainForm.lstSounds.SelectedIndex

        If Old_Index = -1 Then Exit Sub

        Dim ii As Integer = 0

        ' A While loop is used because the item count shrinks inside it. After a removal ii is
        ' stepped back, so the row that slid into that position is checked again. Example: rows 1
        ' and 2 of 4 selected; row 1 goes, ii becomes 1 again, and the old row 2, now at 1, goes
        ' too.
        Do While ii < MainForm.lstSounds.Items.Count

            If MainForm.lstSounds.GetSelected(ii) = True Then

                ' The list box, grid and T3_Interface lists are all removed at the same position
                ' so their rows stay aligned with the arrays.
                MainForm.lstSounds.Items.RemoveAt(ii)

                SfGridSetup.SfGrid_SoundlistArray(channel).Items.RemoveAt(ii)

                'REMOTE / Remove the entry at list position No.:
                T3_Interface.T3_Soundlist_Remove_Entry_At_Position(channel, ii)

                ' Shifts later entries one place left over the removed one; the stale last slot is
                ' then dropped by the Redim below.
                For i As Integer = ii To Preset_TempBuffer.ChannelFileListCount(channel) - 2
                    Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = Preset_TempBuffer.ChannelFileList_FilePath(channel, i + 1)
                    Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i + 1)

                Next i

                ' The size argument acts as the new last index, and True keeps the contents.
                ' Example: with 5 entries it passes 3, leaving 4 entries; with 1 entry it passes
                ' -1, leaving none.
                Preset_TempBuffer.Redim_ChannelFileList(channel, Preset_TempBuffer.ChannelFileListCount(channel) - 2, True)
                ii -= 1

            End If

            ii += 1

        Loop

        ' An emptied list is restored to the single blank slot that the rest of the module treats
        ' as empty.
        If Preset_TempBuffer.ChannelFileListCount(channel) = 0 Then

            Preset_TempBuffer.Redim_ChannelFileList(channel, 0, False)
            Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) = ""
            Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, 0) = False

        End If

        If MainForm.lstSounds.Items.Count > 0 Then

            ' Keeps the old position while it still exists, otherwise falls back to the last row.
            ' Example: 5 rows, last row (4) removed, 4 rows left; 4 is not below 3, so row 3 is
            ' selected.
            If Old_Index < MainForm.lstSounds.Items.Count - 1 Then

                MainForm.lstSounds.SelectedIndex = Old_Index
                SfGridWrite.Select_Hosted_Soundlist_Entry(channel, Old_Index)
                T3_Interface.T3_SelectSoundlistEntry(channel, Old_Index)

            Else

                MainForm.lstSounds.SelectedIndex = MainForm.lstSounds.Items.Count - 1
                SfGridWrite.Select_Hosted_Soundlist_Entry(channel, MainForm.lstSounds.Items.Count - 1)
                T3_Interface.T3_SelectSoundlistEntry(channel, MainForm.lstSounds.Items.Count - 1)

            End If

            ' The loaded entry follows the new selection, so the channel always plays what is
            ' highlighted after a removal.
            Preset_TempBuffer.PathlistIndex(channel) = MainForm.lstSounds.SelectedIndex
            Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.SelectedIndex), False)

            CueList.UpdateChannelAutoCues(channel)

            ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

        Else

            ' Same two reset strategies as Remove_AllSounds, taken when the removal emptied the
            ' list.
            If Preferences.chkResetChannelWhenAllSoundsRemoved.Checked = True Then

                Preset_CopyBuffer.Reset_SingleChannel(channel, channel)
                Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

            Else

                Preset_TempBuffer.Reset_ChannelFileList(channel, channel)
                Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, channel, False)
                Preset_CopyBuffer.LoadedSoundFile(channel) = "-"
                Preset_CopyBuffer.PathlistIndex(channel) = 0
                Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

            End If

            SelectChannel(channel)

        End If

        Exit Sub

ErrorHandler:
        ' Unlike FillSoundlist, errors here are reported under the routine's name.
        Call ReportError("Remove_Range")

    End Sub

    ''' <summary>
    ''' Stages the selected entries in channel 0 of Preset_TempBuffer, then deletes them from the
    ''' channel. The copy must come first because Remove_Range works from the same selection and
    ''' clears it.
    ''' </summary>
    Public Sub Cut_Sound(ByVal channel As Short)

        On Error GoTo ErrorHandler

        Dim index As Integer

        ' Resets the staging list so a previous cut or copy does not leak into this one.
        Preset_TempBuffer.Redim_ChannelFileList(0, 0, False)

        index = 0

        For i As Integer = 0 To MainForm.lstSounds.Items.Count - 1

            If MainForm.lstSounds.GetSelected(i) = True Then

                ' Entries are packed from index 0 in list order, whatever gaps the selection has.
                Preset_TempBuffer.ChannelFileList_FilePath(0, index) = Preset_TempBuffer.ChannelFileList_FilePath(channel, i)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(0, index) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i)

                index += 1

            End If

        Next i

        Remove_Range(channel)

        Exit Sub

ErrorHandler:
        Call ReportError("Cut_Sound")

    End Sub

    ''' <summary>
    ''' Same staging as Cut_Sound without removing anything, so Paste_Sound can insert the entries
    ''' later.
    ''' </summary>
    Public Sub Copy_Sound(ByVal channel As Short)

        On Error GoTo ErrorHandler

        Dim index As Integer

        Preset_TempBuffer.Redim_ChannelFileList(0, 0, False)

        index = 0

        For i As Integer = 0 To MainForm.lstSounds.Items.Count - 1

            If MainForm.lstSounds.GetSelected(i) = True Then

                Preset_TempBuffer.ChannelFileList_FilePath(0, index) = Preset_TempBuffer.ChannelFileList_FilePath(channel, i)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(0, index) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i)

                index += 1

            End If

        Next i

        Exit Sub

ErrorHandler:
        Call ReportError("Copy_Sound")

    End Sub

    ''' <summary>
    ''' Inserts the entries staged in channel 0 into the channel. An empty channel simply receives
    ''' the whole staged list; otherwise the entries are inserted at the selected row in their
    ''' staged order.
    ''' </summary>
    Public Sub Paste_Sound(ByVal channel As Short)

        On Error GoTo ErrorHandler

        Dim j, i As Integer
        Dim index As Integer

        ' j is the moving insert position, while index keeps the original row so that row is
        ' selected and loaded afterwards.
        j = MainForm.lstSounds.SelectedIndex
        index = MainForm.lstSounds.SelectedIndex

        ' Empty channel: the list is resized to the staged count, filled, and mirrored row by row
        ' into the list box; the selection then goes to row 0.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) = "" Then

            Preset_TempBuffer.Redim_ChannelFileList(channel, Preset_TempBuffer.ChannelFileListCount(0) - 1, False)

            For i = 0 To Preset_TempBuffer.ChannelFileListCount(0) - 1

                Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = Preset_TempBuffer.ChannelFileList_FilePath(0, i)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = Preset_TempBuffer.ChannelFileList_FileIsOnline(0, i)

                If DisplayFullPath = True Then

                    If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then

                        MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                    Else

                        If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") = True Then
                            MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                        Else
                            MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i) & " (?)")

                        End If

                    End If

                Else

                    If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then

                        MainForm.lstSounds.Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))

                    Else

                        If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") = True Then
                            MainForm.lstSounds.Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                        Else
                            MainForm.lstSounds.Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")

                        End If

                    End If

                End If

            Next i

            index = 0

        Else

            ' Non-empty channel: each staged entry goes in at j and j advances, which keeps the
            ' staged order. Example: [A,B,C] with row 1 selected and [X,Y] staged gives
            ' [A,X,Y,B,C], and row 1 (X) ends up selected.
            MainForm.lstSounds.ClearSelected()

            For i = 0 To Preset_TempBuffer.ChannelFileListCount(0) - 1

                ' Moves the tail one place towards the end, starting at the slot numbered Count,
                ' to open a gap at j.
                For ii As Integer = Preset_TempBuffer.ChannelFileListCount(channel) To j + 1 Step -1
                    Preset_TempBuffer.ChannelFileList_FilePath(channel, ii) = Preset_TempBuffer.ChannelFileList_FilePath(channel, ii - 1)
                    Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii - 1)
                Next ii

                Preset_TempBuffer.ChannelFileList_FilePath(channel, j) = Preset_TempBuffer.ChannelFileList_FilePath(0, i)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, j) = Preset_TempBuffer.ChannelFileList_FileIsOnline(0, i)

                If DisplayFullPath = True Then

                    If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, j) = True Then

                        MainForm.lstSounds.Items.Insert(j, Preset_TempBuffer.ChannelFileList_FilePath(channel, j))

                    Else

                        If Preset_TempBuffer.ChannelFileList_FilePath(channel, j).Contains(">") = True Then
                            MainForm.lstSounds.Items.Insert(j, Preset_TempBuffer.ChannelFileList_FilePath(channel, j))

                        Else
                            MainForm.lstSounds.Items.Insert(j, Preset_TempBuffer.ChannelFileList_FilePath(channel, j) & " (?)")

                        End If

                    End If

                Else

                    If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, j) = True Then

                        MainForm.lstSounds.Items.Insert(j, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, j), False))

                    Else

                        If Preset_TempBuffer.ChannelFileList_FilePath(channel, j).Contains(">") = True Then
                            MainForm.lstSounds.Items.Insert(j, Preset_TempBuffer.ChannelFileList_FilePath(channel, j))

                        Else
                            MainForm.lstSounds.Items.Insert(j, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, j), False) & " (?)")

                        End If

                    End If

                End If

                j += 1

            Next i

        End If

        ' Selecting, recording and loading the same index keeps the list box, PathlistIndex and
        ' the audio engine in agreement.
        MainForm.lstSounds.SelectedIndex = index

        Preset_TempBuffer.PathlistIndex(channel) = index
        Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, index), False)

        CueList.UpdateChannelAutoCues(channel)

        ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

        'ADD / Remote request to mirror the events from the SfGrid_Soundlist to the T3 Soundlist(s)
        SfGridWrite.Fill_Hosted_Soundlist(channel)
        ' The hosted grid and T3_Interface lists are rebuilt in full rather than patched row by
        ' row.
        SfGridWrite.Select_Hosted_Soundlist_Entry(channel, index)
        T3_Interface.T3_FillSoundlist(channel)
        T3_Interface.T3_SelectSoundlistEntry(channel, index)

        Exit Sub

ErrorHandler:
        Call ReportError("Paste_Sound")

    End Sub

    ''' <summary>
    ''' Inserts one path at insert_index in a channel's list. The list box is touched only when that
    ''' channel is the one shown, and the entry is loaded and selected only when load_sound is True.
    ''' </summary>
    Public Sub Insert_Sound(ByVal channel As Short, ByVal filepath As String, ByVal insert_index As Integer, ByVal load_sound As Boolean, ByVal file_is_online As Boolean)

        Dim show_in_formular As Boolean = False
        Dim index As Integer = 0

        On Error GoTo ErrorHandler

        If channel = Main.SelectedChannel Then

            show_in_formular = True

        Else

            show_in_formular = False

        End If

        Dim i As Integer = insert_index
        index = insert_index

        ' A non-empty list is shifted right to open a gap; an empty list keeps its blank slot 0,
        ' which the new entry then overwrites.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then

            For ii As Integer = Preset_TempBuffer.ChannelFileListCount(channel) To i + 1 Step -1
                Preset_TempBuffer.ChannelFileList_FilePath(channel, ii) = Preset_TempBuffer.ChannelFileList_FilePath(channel, ii - 1)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii - 1)
            Next ii

        End If

        Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = filepath
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = file_is_online

        If show_in_formular = True Then

            If DisplayFullPath = True Then

                ' Same display rules as FillSoundlist: full path or file name, verbatim captions,
                ' and " (?)" on offline files.
                If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then

                    MainForm.lstSounds.Items.Insert(i, Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                Else

                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") = True Then
                        MainForm.lstSounds.Items.Insert(i, Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                    Else
                        MainForm.lstSounds.Items.Insert(i, Preset_TempBuffer.ChannelFileList_FilePath(channel, i) & " (?)")

                    End If

                End If

            Else

                If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = True Then

                    MainForm.lstSounds.Items.Insert(i, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))

                Else

                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") = True Then
                        MainForm.lstSounds.Items.Insert(i, Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

                    Else
                        MainForm.lstSounds.Items.Insert(i, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")

                    End If

                End If

            End If

            ' Processes pending window messages so the inserted row can be painted before any
            ' loading starts.
            Application.DoEvents()

        End If

        If load_sound = True Then

            ' PathlistIndex is updated even for a channel that is not shown, so its loaded entry
            ' stays correct for when it is next selected.
            Preset_TempBuffer.PathlistIndex(channel) = index
            Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, index), False)

            CueList.UpdateChannelAutoCues(channel)

            If show_in_formular = True Then

                MainForm.lstSounds.ClearSelected()
                MainForm.lstSounds.SelectedIndex = index

                ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

            End If

        End If

        Exit Sub

ErrorHandler:
        Call ReportError("Insert_Sound")

    End Sub

    ''' <summary>
    ''' Deletes every occurrence of one path from the lists of channels 1 to 64 and keeps each
    ''' channel's PathlistIndex on the same entry. The list box is refreshed only for the selected
    ''' channel, while the grids and T3_Interface lists are refreshed for every channel.
    ''' </summary>
    Public Sub Remove_Sound_From_All_Channels(ByVal soundfile As String)

        Dim found As Boolean

        For channel As Short = 1 To 64


            ' Each match triggers Exit For and a fresh scan, since deleting shifts the indices
            ' under the For loop; the Do ends after a scan finds nothing. Example: [A,S,B,S] with
            ' PathlistIndex 2 (B); the first pass deletes S at 1 and the index drops to 1, the
            ' second deletes S at 2, and the third finds none.
            Do
                For i = 0 To Preset_TempBuffer.ChannelFileListCount(channel) - 1


                    found = False

                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = soundfile Then

                        found = True

                        ' Deleting the loaded entry loads its successor; deleting one before it
                        ' decrements the index, and deleting one after it needs no change.
                        If i = Preset_TempBuffer.PathlistIndex(channel) Then

                            Delete_Sound(channel, i, True)


                        ElseIf i < Preset_TempBuffer.PathlistIndex(channel) Then

                            Delete_Sound(channel, i, False)

                            Preset_TempBuffer.PathlistIndex(channel) -= 1


                        ElseIf i > Preset_TempBuffer.PathlistIndex(channel) Then

                            Delete_Sound(channel, i, False)

                        End If

                    End If

                    If found = True Then Exit For

                Next i

            Loop Until found = False

            ' Only the shown channel has rows in the list box, so only it is refilled and has its
            ' sound info reread.
            If channel = Main.SelectedChannel Then
                FillSoundlist(channel)
                ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)
            End If

            SfGridWrite.Fill_Hosted_Soundlist(channel)
            SfGridWrite.Select_Hosted_Soundlist_Entry(channel, Preset_TempBuffer.PathlistIndex(channel))
            T3_Interface.T3_FillSoundlist(channel)
            T3_Interface.T3_SelectSoundlistEntry(channel, Preset_TempBuffer.PathlistIndex(channel))

        Next channel

    End Sub

    ''' <summary>
    ''' Removes one entry from a channel's arrays without touching the list box. When load_sound is
    ''' True it loads the entry that took the slot, or resets the channel if the list became empty.
    ''' </summary>
    Public Sub Delete_Sound(ByVal channel As Short, ByVal delete_index As Integer, ByVal load_sound As Boolean)

        On Error GoTo ErrorHandler

        Dim i As Integer = delete_index

        ' Shifts later entries left over delete_index; the Redim below then drops the last slot,
        ' using the same last-index convention as Remove_Range.
        For ii As Integer = i To Preset_TempBuffer.ChannelFileListCount(channel) - 2
            Preset_TempBuffer.ChannelFileList_FilePath(channel, ii) = Preset_TempBuffer.ChannelFileList_FilePath(channel, ii + 1)
            Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii + 1)
        Next ii

        Preset_TempBuffer.Redim_ChannelFileList(channel, Preset_TempBuffer.ChannelFileListCount(channel) - 2, True)

        ' Restores the single blank slot when the list was emptied.
        If Preset_TempBuffer.ChannelFileListCount(channel) = 0 Then

            Preset_TempBuffer.Redim_ChannelFileList(channel, 0, False)
            Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) = ""
            Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, 0) = False

        End If

        If load_sound = True Then

            ' When the deleted entry was the last one, the previous entry is loaded instead.
            ' Example: 3 entries, delete index 2; 2 remain, so delete_index steps back to 1.
            If delete_index = Preset_TempBuffer.ChannelFileListCount(channel) Then delete_index -= 1

            ' A blank path here means the list is now empty, so the channel is reset in place of a
            ' load.
            If Preset_TempBuffer.ChannelFileList_FilePath(channel, delete_index) <> "" Then

                Preset_TempBuffer.PathlistIndex(channel) = delete_index
                Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, delete_index), False)

                CueList.UpdateChannelAutoCues(channel)

            Else

                ' Same reset choice as Remove_AllSounds.
                If Preferences.chkResetChannelWhenAllSoundsRemoved.Checked = True Then

                    Preset_CopyBuffer.Reset_SingleChannel(channel, channel)
                    Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

                Else

                    Preset_TempBuffer.Reset_ChannelFileList(channel, channel)
                    Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, channel, False)
                    Preset_CopyBuffer.LoadedSoundFile(channel) = "-"
                    Preset_CopyBuffer.PathlistIndex(channel) = 0
                    Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)

                End If

                ' The form is refreshed only when the reset channel is the one on screen.
                If channel = Main.SelectedChannel Then

                    SelectChannel(channel)

                End If

            End If

        End If

        Exit Sub

ErrorHandler:
        Call ReportError("Delete_Sound")

    End Sub

    ''' <summary>
    ''' Stored-preset version of Remove_Sound_From_All_Channels. It works on Preset(preset_number)
    ''' for channels 1 to 64, with no list box, grid, T3_Interface or audio updates.
    ''' </summary>
    Public Sub Remove_Sound_From_Preset(ByVal preset_number As Short, ByVal soundfile As String)

        Dim found As Boolean

        For channel As Short = 1 To 64

            ' Rescans from the start after each deletion, as in Remove_Sound_From_All_Channels,
            ' until a full pass finds no match.
            Do

                For i = 0 To Preset(preset_number).ChannelFileListCount(channel) - 1


                    found = False

                    If Preset(preset_number).ChannelFileList_FilePath(channel, i) = soundfile Then

                        found = True

                        ' Stored presets are not loaded, so only LoadedSoundFile changes. It takes
                        ' the entry that moved into position i, the new last entry when i was the
                        ' last one, or "-" when the list is now empty.
                        If i = Preset(preset_number).PathlistIndex(channel) Then

                            Delete_Sound_From_Preset(preset_number, channel, i)

                            ' After deletion, i equal to the new count means the removed entry was
                            ' the last one, so the index steps back onto the new last entry.
                            If i = Preset(preset_number).ChannelFileListCount(channel) Then Preset(preset_number).PathlistIndex(channel) -= 1

                            If Preset(preset_number).ChannelFileList_FilePath(channel, Preset(preset_number).PathlistIndex(channel)) = "" Then
                                Preset(preset_number).LoadedSoundFile(channel) = "-"
                            Else
                                Preset(preset_number).LoadedSoundFile(channel) = Preset(preset_number).ChannelFileList_FilePath(channel, Preset(preset_number).PathlistIndex(channel))
                            End If

                        ElseIf i < Preset(preset_number).PathlistIndex(channel) Then

                            Delete_Sound_From_Preset(preset_number, channel, i)

                            ' Keeps PathlistIndex on the same entry after everything before it has
                            ' moved one place left.
                            Preset(preset_number).PathlistIndex(channel) -= 1

                        ElseIf i > Preset(preset_number).PathlistIndex(channel) Then

                            Delete_Sound_From_Preset(preset_number, channel, i)

                        End If

                    End If

                    If found = True Then Exit For

                Next i

            Loop Until found = False

        Next channel

    End Sub

    ''' <summary>
    ''' Array-only removal for a stored preset, matching the first half of Delete_Sound: shift left,
    ''' shrink, and fall back to one blank slot when emptied.
    ''' </summary>
    Public Sub Delete_Sound_From_Preset(ByVal preset_number As Integer, ByVal channel As Short, ByVal delete_index As Integer)

        On Error GoTo ErrorHandler

        Dim i As Integer = delete_index

        For ii As Integer = i To Preset(preset_number).ChannelFileListCount(channel) - 2
            Preset(preset_number).ChannelFileList_FilePath(channel, ii) = Preset(preset_number).ChannelFileList_FilePath(channel, ii + 1)
            Preset(preset_number).ChannelFileList_FileIsOnline(channel, ii) = Preset(preset_number).ChannelFileList_FileIsOnline(channel, ii + 1)
        Next ii

        Preset(preset_number).Redim_ChannelFileList(channel, Preset(preset_number).ChannelFileListCount(channel) - 2, True)

        If Preset(preset_number).ChannelFileListCount(channel) = 0 Then

            Preset(preset_number).Redim_ChannelFileList(channel, 0, False)
            Preset(preset_number).ChannelFileList_FilePath(channel, 0) = ""
            Preset(preset_number).ChannelFileList_FileIsOnline(channel, 0) = False

        End If

        Exit Sub

ErrorHandler:
        Call ReportError("Delete_Sound_From_Preset")

    End Sub

    ''' <summary>
    ''' Replaces the selected list entry with a file chosen in an open dialog, then reloads the
    ''' channel and rereads its sound info.
    ''' </summary>
    Public Sub Replace_Sound(ByVal channel As Short, ByVal directory As String)

        ' No selection means there is no entry to replace.
        If MainForm.lstSounds.SelectedIndex = -1 Then Exit Sub

        ' Captions are not files, so they cannot be replaced this way.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.SelectedIndex).Contains(">") = True Then Exit Sub

        OpenFileDialog.InitialDirectory = directory
        OpenFileDialog.FileName = ""

        ' Any UILanguage other than "english" gets the German texts.
        If UILanguage = "english" Then
            OpenFileDialog.Title = "Replace Sound..."
            OpenFileDialog.Filter = "Supported Files " & ADJS_AudioFileFormats
        Else
            OpenFileDialog.Title = "Sound ersetzen..."
            OpenFileDialog.Filter = "Unterstützte Dateien " & ADJS_AudioFileFormats

        End If

        OpenFileDialog.Multiselect = False

        ' VisualStyler_CommonDialogs is called with False before the dialog is shown and with True
        ' after it closes.
        VisualStyler_CommonDialogs(False)
        Dim resp As System.Windows.Forms.DialogResult = OpenFileDialog.ShowDialog
        VisualStyler_CommonDialogs(True)

        If resp = Windows.Forms.DialogResult.OK Then

            If DisplayFullPath = True Then

                MainForm.lstSounds.Items(MainForm.lstSounds.SelectedIndex) = OpenFileDialog.FileName

            Else

                MainForm.lstSounds.Items(MainForm.lstSounds.SelectedIndex) = ExtractFilename(OpenFileDialog.FileName, False)

            End If

            Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.SelectedIndex) = OpenFileDialog.FileName
            ' The file was just picked in the dialog, so the entry is marked online and loses any
            ' " (?)" display.
            Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, MainForm.lstSounds.SelectedIndex) = True

            Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.SelectedIndex), False)

            CueList.UpdateChannelAutoCues(channel)

            ' Stores the chosen file's folder in SoundDirectory.
            SoundDirectory = ExtractPathname(OpenFileDialog.FileName)

            ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

        End If

    End Sub

    ''' <summary>
    ''' Swaps the selected entry with the one below it, in both the list box and the channel arrays,
    ''' and moves the selection and PathlistIndex along with it.
    ''' </summary>
    Public Sub Move_Sound_Down(ByVal channel As Short)

        If MainForm.lstSounds.SelectedIndex < 0 Then Exit Sub

        ' The last row cannot move down. Example: 5 rows, SelectedIndex 4 is above 3, so it exits.
        If MainForm.lstSounds.SelectedIndex > (MainForm.lstSounds.Items.Count - 2) Then Exit Sub

        Dim index As Integer = MainForm.lstSounds.SelectedIndex
        Dim backup_filepath As String = Preset_TempBuffer.ChannelFileList_FilePath(channel, index)
        Dim backup_filename As String
        Dim backup_file_is_online As Boolean = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index)

        ' The row text is saved on its own because the list box shows a formatted name (file name,
        ' " (?)"), which can differ from the stored path.
        backup_filename = CStr(MainForm.lstSounds.Items(index))

        ' BeginUpdate and EndUpdate hold off repainting until both rows and the selection have
        ' changed.
        MainForm.lstSounds.BeginUpdate()
        MainForm.lstSounds.Items(index) = MainForm.lstSounds.Items(index + 1)
        MainForm.lstSounds.Items(index + 1) = backup_filename
        MainForm.lstSounds.ClearSelected()
        MainForm.lstSounds.SelectedIndex = index + 1
        MainForm.lstSounds.EndUpdate()

        Preset_TempBuffer.ChannelFileList_FilePath(channel, index) = Preset_TempBuffer.ChannelFileList_FilePath(channel, index + 1)
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index + 1)

        Preset_TempBuffer.ChannelFileList_FilePath(channel, index + 1) = backup_filepath
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index + 1) = backup_file_is_online

        ' The loaded entry moved with the selection, so only its position is updated and nothing
        ' is reloaded.
        Preset_TempBuffer.PathlistIndex(channel) = index + 1

        ' The grid and T3_Interface lists are refilled in full to reflect the new order.
        SfGridWrite.Fill_Hosted_Soundlist(channel)
        SfGridWrite.Select_Hosted_Soundlist_Entry(channel, index + 1)
        T3_Interface.T3_FillSoundlist(channel)
        T3_Interface.T3_SelectSoundlistEntry(channel, index + 1)

    End Sub

    ''' <summary>
    ''' Mirror of Move_Sound_Down: swaps the selected entry with the one above it.
    ''' </summary>
    Public Sub Move_Sound_Up(ByVal channel As Short)

        ' Stops for the first row (0) and for no selection (-1) with one test.
        If MainForm.lstSounds.SelectedIndex <= 0 Then Exit Sub

        Dim index As Integer = MainForm.lstSounds.SelectedIndex
        Dim backup_filepath As String = Preset_TempBuffer.ChannelFileList_FilePath(channel, index)
        Dim backup_filename As String
        Dim backup_file_is_online As Boolean = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index)

        backup_filename = CStr(MainForm.lstSounds.Items(index))

        MainForm.lstSounds.BeginUpdate()
        MainForm.lstSounds.Items(index) = MainForm.lstSounds.Items(index - 1)
        MainForm.lstSounds.Items(index - 1) = backup_filename
        MainForm.lstSounds.ClearSelected()
        MainForm.lstSounds.SelectedIndex = index - 1
        MainForm.lstSounds.EndUpdate()

        Preset_TempBuffer.ChannelFileList_FilePath(channel, index) = Preset_TempBuffer.ChannelFileList_FilePath(channel, index - 1)
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index - 1)

        Preset_TempBuffer.ChannelFileList_FilePath(channel, index - 1) = backup_filepath
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, index - 1) = backup_file_is_online

        Preset_TempBuffer.PathlistIndex(channel) = index - 1

        SfGridWrite.Fill_Hosted_Soundlist(channel)
        SfGridWrite.Select_Hosted_Soundlist_Entry(channel, index - 1)
        T3_Interface.T3_FillSoundlist(channel)
        T3_Interface.T3_SelectSoundlistEntry(channel, index - 1)

    End Sub

    Public Sub Inc_Dec_Sound(ByVal channel As Short, ByVal state As Boolean)


    End Sub

    Public Sub SelectNextSound()
    End Sub

    Public Sub SelectPreviousSound()
    End Sub

    Public Sub LoadSelectedSound(ByVal do_scroll As Boolean)
    End Sub

    ''' <summary>
    ''' Lets the user pick the list box font and color, then rebuilds the derived italic and
    ''' underline fonts and passes the choice on to T3_Interface.
    ''' </summary>
    Public Sub SoundlistChangeFont()

        FontDialog.AllowScriptChange = False
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.ShowColor = True

        FontDialog.Font = MainForm.lstSounds.Font
        FontDialog.Color = MainForm.lstSounds.ForeColor

        ' Every result except Cancel is taken as acceptance.
        If Not FontDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

            MainForm.lstSounds.Font = FontDialog.Font
            MainForm.lstSounds.ForeColor = FontDialog.Color

            ' The special fonts are derived from the list box font, so they have to be rebuilt
            ' after it changes.
            Define_Special_Soundlist_Fonts()
            T3_Interface.T3_Set_Soundlist_Font_And_Color(FontDialog.Font, FontDialog.Color)

        End If

    End Sub

    ''' <summary>
    ''' Appends filepath to the list of every channel except source_channel in the given preset.
    ''' </summary>
    Public Sub AddSoundToAllSoundlists(ByRef TargetPreset As ClassPreset, ByVal source_channel As Short, ByVal filepath As String)

        For channel As Short = 1 To 64

            If channel <> source_channel Then

                ' A blank slot 0 marks an empty list, so the path is written there rather than
                ' appended.
                If TargetPreset.ChannelFileList_FilePath(channel, 0) = "" Then

                    TargetPreset.ChannelFileList_FilePath(channel, 0) = filepath
                    TargetPreset.ChannelFileList_FileIsOnline(channel, 0) = True

                Else

                    TargetPreset.ChannelFileList_FilePath(channel, TargetPreset.ChannelFileListCount(channel)) = filepath
                    TargetPreset.ChannelFileList_FileIsOnline(channel, TargetPreset.ChannelFileListCount(channel) - 1) = True

                End If

            End If

        Next channel

    End Sub

    ''' <summary>
    ''' Adds filepath to every channel of stored presets 1 to 100, skipping the selected preset.
    ''' </summary>
    Public Sub AddSoundToAllSoundlistsInAllPresets(ByVal filepath As String)


        For preset_nr As Short = 1 To 100

            If preset_nr <> SelectedPreset Then

                ' A preset named "-" is taken as the end of the stored presets.
                If Preset(preset_nr).Name <> "-" Then

                    For channel As Short = 1 To 64

                        If Preset(preset_nr).ChannelFileList_FilePath(channel, 0) = "" Then

                            Preset(preset_nr).ChannelFileList_FilePath(channel, 0) = filepath

                        Else

                            Preset(preset_nr).ChannelFileList_FilePath(channel, Preset(preset_nr).ChannelFileListCount(channel)) = filepath

                        End If

                    Next channel


                ElseIf Preset(preset_nr).Name = "-" Then

                    ' Exit For leaves the whole preset loop. Example: if preset 5 is named "-",
                    ' presets 6 to 100 are not changed.
                    Exit For

                End If

            End If

        Next preset_nr

    End Sub

    ''' <summary>
    ''' Selects one row and scrolls the box so the row sits near the vertical middle. Out-of-range
    ''' indexes are ignored, and errors end the routine silently.
    ''' </summary>
    Public Sub Select_Soundlist_Entry(ByVal index As Integer)

        Dim viewable_lines As Integer

        On Error GoTo ErrorHandler

        If index < MainForm.lstSounds.Items.Count And MainForm.lstSounds.Items.Count > 0 Then

            MainForm.lstSounds.ClearSelected()
            MainForm.lstSounds.SelectedIndex = index

            ' Visible rows = box height / row height. Example: height 200 and ItemHeight 20 give
            ' 10 rows, half is 5, so index 12 gets TopIndex 7. CInt rounds halves to even, so 7
            ' rows give a half of 4.
            viewable_lines = CInt(MainForm.lstSounds.Height / MainForm.lstSounds.ItemHeight)

            ' Rows in the top half of the first page keep the box scrolled to the top.
            If MainForm.lstSounds.SelectedIndex < CInt(viewable_lines / 2) Then
                'TopIndex is the first visible item. 
                MainForm.lstSounds.TopIndex = 0


            Else

                MainForm.lstSounds.TopIndex = index - CInt(viewable_lines / 2)

            End If

        End If

ErrorHandler:

    End Sub

    ''' <summary>
    ''' Scrolls the list box so the selected channel's loaded entry sits near the middle, using the
    ''' same half-height rule as Select_Soundlist_Entry but leaving the selection unchanged.
    ''' </summary>
    Public Sub SetVisibleEntry()

        Dim index As Integer = Preset_TempBuffer.PathlistIndex(SelectedChannel)
        Dim visible_lines As Integer

        On Error GoTo ErrorHandler

        visible_lines = CInt(MainForm.lstSounds.Height / MainForm.lstSounds.ItemHeight)

        If MainForm.lstSounds.SelectedIndex < CInt(visible_lines / 2) Then

            MainForm.lstSounds.TopIndex = 0

        Else

            MainForm.lstSounds.TopIndex = index - CInt(visible_lines / 2)

        End If

        Exit Sub

ErrorHandler:

    End Sub

    ''' <summary>
    ''' Returns a random value from MinNumber up to but not including MaxNumber that is not yet in
    ''' UsedRandomNumbers, and records it there. It returns -1 when the used count has reached
    ''' MaxNumber or when no fresh value turns up within three seconds.
    ''' </summary>
    Public Function RandomSoundlistEntry(ByVal MaxNumber As Integer, ByVal MinNumber As Integer) As Integer

        ' The generator is seeded with the current millisecond, so two calls within the same
        ' millisecond produce the same sequence.
        Dim r As New Random(DateTime.Now.Millisecond)
        Dim value As Integer
        Dim UniqueNr As Boolean
        Dim TimeOut As Boolean
        Dim start_loop_count As Integer

        UniqueNr = False
        start_loop_count = 0

        ' Check number range order:
        If MinNumber > MaxNumber Then

            ' Swap the values if MinValue is greater than MaxValue.

            Dim Swap As Integer

            Swap = MinNumber
            MinNumber = MaxNumber
            MaxNumber = Swap

        End If

        ' Example: Min 0 and Max 4 allow 0 to 3; once four values are used this returns -1 at
        ' once.
        If UsedRandomNumbers.Count >= MaxNumber Then Return -1


        Dim t As DateTime = DateTime.Now.AddMilliseconds(CDbl(3000)) '<<< 3 seconds timeout.
        start_loop_count = My.Computer.Clock.TickCount

        Do


            'Select a random number between min and max:
            value = r.Next(MinNumber, MaxNumber)
            ' Random.Next excludes its upper bound, so MaxNumber itself is never returned.
            UniqueNr = True

            For i = 0 To UsedRandomNumbers.Count - 1

                If value = UsedRandomNumbers(i) Then

                    UniqueNr = False
                    Exit For

                End If

            Next i

            ' Keeps the UI responsive while the loop keeps retrying values that were already used.
            Application.DoEvents()

            ' Reads as "now is not before the deadline"; past three seconds the search gives up
            ' with -1.
            If DateTime.Now < t = False Then Return -1

        Loop Until UniqueNr = True



        ' Logs how long the search took, measured in clock ticks since the loop started.
        SystemMessages.AddSystemMessage("Random Play index search took: " & CStr(My.Computer.Clock.TickCount - start_loop_count) & " msec.", "System")

        'Redimension UsedRandomNumbers
        ReDim Preserve UsedRandomNumbers(UsedRandomNumbers.Count)

        'Add random number to UsedRandomNumbers
        UsedRandomNumbers(UsedRandomNumbers.Count - 1) = value

        Return value

    End Function

    ''' <summary>
    ''' Builds italic and underlined variants of the current list box font. Separate Font objects
    ''' are made for this module and for T3_Interface.
    ''' </summary>
    Public Sub Define_Special_Soundlist_Fonts()

        Dim style0 As FontStyle ' Define a FontStyle variable.
        Dim style1 As FontStyle ' Define a FontStyle variable.


        style0 = MainForm.lstSounds.Font.Style
        style1 = MainForm.lstSounds.Font.Style

        ' Get the existing font style, and add italic.
        style0 = style0 Or FontStyle.Italic

        Soundlist_Font_Missing = New Font(MainForm.lstSounds.Font.Name, MainForm.lstSounds.Font.Size, style0)
        T3_Interface.T3_Soundlist_Font_Missing = New Font(MainForm.lstSounds.Font.Name, MainForm.lstSounds.Font.Size, style0)


        style1 = style1 Or FontStyle.Underline

        Soundlist_Font_Caption = New Font(MainForm.lstSounds.Font.Name, MainForm.lstSounds.Font.Size, style1)
        T3_Interface.T3_Soundlist_Font_Caption = New Font(MainForm.lstSounds.Font.Name, MainForm.lstSounds.Font.Size, style1)

        ' Matching ItemHeight to the font keeps the row counts in Select_Soundlist_Entry and
        ' SetVisibleEntry correct.
        MainForm.lstSounds.ItemHeight = MainForm.lstSounds.Font.Height

    End Sub

    ''' <summary>
    ''' Asks for a caption name, with a blank box for a new caption or current_name as the default
    ''' for a rename. It returns the text prefixed with "&gt; ", or "" when the input is blank,
    ''' cancelled or contains "&gt;".
    ''' </summary>
    Public Function Input_Caption_Name(ByVal current_name As String) As String

        Dim caption As String
        Dim input_txt As String

        caption = ""

        If current_name = "" Then

            If UILanguage = "english" Then
                input_txt = "Insert Caption..."
            Else
                input_txt = "Überschrift einfügen..."

            End If

            caption = InputBox(input_txt, " ", "", -1, -1)

        Else

            If UILanguage = "english" Then
                input_txt = "Rename Caption..."
            Else
                input_txt = "Überschrift ändern..."

            End If

            caption = InputBox(input_txt, " ", current_name, -1, -1)

        End If

        ' InputBox returns "" on Cancel, so cancelling and entering only spaces both return "".
        If Trim(caption) = "" Then

            Return ""

        Else

            ' ">" is what marks an entry as a caption. Text that already contains one is refused,
            ' including a default that still holds its "> " prefix.
            If caption.Contains(">") = True Then

                Return ""

            End If

            ' Example: "Act 2" becomes "> Act 2", which the display code then shows verbatim.
            Return "> " & caption

        End If

    End Function

    ''' <summary>
    ''' Inserts a caption like Insert_Sound inserts a file, but the entry is always offline, always
    ''' becomes the channel's PathlistIndex and is always passed to Audio.LoadSound. The list box
    ''' row, when shown, is the caption text itself.
    ''' </summary>
    Public Sub Insert_New_Caption(ByVal channel As Short, ByVal caption As String, ByVal insert_index As Integer)

        Dim show_in_formular As Boolean = False
        Dim index As Integer = 0

        On Error GoTo ErrorHandler

        If channel = Main.SelectedChannel Then

            show_in_formular = True

        Else

            show_in_formular = False

        End If

        Dim i As Integer = insert_index
        index = insert_index

        ' Same shift-or-overwrite rule as Insert_Sound: a blank slot 0 is overwritten instead of
        ' shifted.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then

            For ii As Integer = Preset_TempBuffer.ChannelFileListCount(channel) To i + 1 Step -1
                Preset_TempBuffer.ChannelFileList_FilePath(channel, ii) = Preset_TempBuffer.ChannelFileList_FilePath(channel, ii - 1)
                Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii) = Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, ii - 1)
            Next ii

        End If

        Preset_TempBuffer.ChannelFileList_FilePath(channel, i) = caption
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) = False
        Preset_TempBuffer.PathlistIndex(channel) = i
        Preset_TempBuffer(channel) = True

        Audio.LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False)

        If show_in_formular = True Then

            MainForm.lstSounds.Items.Insert(i, Preset_TempBuffer.ChannelFileList_FilePath(channel, i))

            MainForm.lstSounds.ClearSelected()
            MainForm.lstSounds.SelectedIndex = index

        End If

        Exit Sub

ErrorHandler:
        ' Errors are reported under the name "Insert_Caption".
        Call ReportError("Insert_Caption")

    End Sub

    ''' <summary>
    ''' Overwrites the text of the entry at index and, when the channel is on screen, the matching
    ''' list box row. The grid and T3_Interface lists are not touched here.
    ''' </summary>
    Public Sub Rename_Caption(ByVal channel As Short, ByVal caption As String, ByVal index As Integer)

        Dim show_in_formular As Boolean = False

        On Error GoTo ErrorHandler

        If channel = Main.SelectedChannel Then

            show_in_formular = True

        Else

            show_in_formular = False

        End If

        Preset_TempBuffer.ChannelFileList_FilePath(channel, index) = caption

        If show_in_formular = True Then

            MainForm.lstSounds.Items(index) = Preset_TempBuffer.ChannelFileList_FilePath(channel, index)

        End If

        Exit Sub

ErrorHandler:
        Call ReportError("Rename_Caption")

    End Sub

End Module
