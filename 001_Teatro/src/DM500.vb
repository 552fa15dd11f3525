''' <summary>
''' The TD-1 (DM-500) display: 40 columns by 8 rows on MainForm.COMPort1, driven by the TR-4 (Preh
''' keyboard) and X-Keys. Commands follow the EA-408 text display and go through the send queue of
''' RS232Remotes: ESC "O" column,row places the text, ESC "I" inverts, ESC "B" flashes, ESC "N"
''' returns to normal, ESC "L" sets the brightness and Chr(12) clears the screen.
''' Screens: 1 sound list, 3 sound selector, 4 sound folder, 5 playlist folder, 6 preset selector,
''' 7 to 9 confirmations (remove all, preset, sound), 10 preview, 11 rename preset, 12 message,
''' 13 save playlist, 21 channel options, 22 channel output, volume and pan.
''' </summary>
Module DM500

    Public DM500ActiveScreen As Integer = 1
    ''' <summary>
    ''' The channel under the sound list cursor, and the channel shown on screens 3, 21 and 22.
    ''' </summary>
    Public DM500ActiveChannel As Short = 1
    Public DM500PreviousScreen As Integer = 1
    Public DM500PreviewReturnScreen As Integer = 1
    Public DM500PreviewFromChannel As Short = 0
    Public DM500PreviewFromDisk As Boolean = False
    Public DM500PreviewSound As String = ""
    ''' <summary>
    ''' Channels DM500DisplayedLower to DM500DisplayedUpper are on the sound list; the page starts
    ''' after DM500Pageoffset channels.
    ''' </summary>
    Public DM500Pageoffset As Integer = 0
    Public DM500DisplayedUpper As Integer = 4
    Public DM500DisplayedLower As Integer = 1
    ''' <summary>
    ''' Characters cut from the front of an "HH:MM:SS" time: 0 shows hours, 3 shows "MM:SS".
    ''' </summary>
    Public DM500HMS As Integer = 0
    ''' <summary>
    ''' The cursor row on screen 22: 3 output, 5 volume, 7 pan.
    ''' </summary>
    Public DM500Cursor_Opt2_Row As Integer = 3
    ''' <summary>
    ''' The text edited on screens 11 and 13, drawn from column 2 of row 3, so column = position + 1.
    ''' </summary>
    Public DM500CustomCursor_Column As Integer = 2
    Public DM500CustomCursor_String As String = ""
    Public DM500CustomCursor_StringPos As Integer = 1
    ''' <summary>
    ''' File names relative to the folder of screen 4 or 5.
    ''' </summary>
    Public DM500FileList() As String = {""}
    Public DM500FileListIndex As Integer = 0
    ''' <summary>
    ''' The progress bar: how many characters of a channel's line are shown inverted.
    ''' </summary>
    Public DM500InvertedCharacters(64) As Integer

    Private DM500Names(64) As String
    Private DM500Times(64) As String
    Private DM500PausedShown(64) As Boolean
    Private DM500CursorOld As Short = 1
    Private ReadOnly DM500Counts() As Integer = {4, 4, 8, 8, 16, 32}
    Private ReadOnly DM500OptionNames() As String = {"", "Restart", "Loop", "Pause", "Play while hold", "Jump to next", "Range", "Autostart", "Play group", "Stop group"}
    Private ReadOnly DM500OptionShort() As String = {"", "RST", "LOP", "PSE", "PWH", "JTN", "RNG", "AUT", "PG", "SG"}
    Private Const DM500Characters As String = " ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789-_.,()&+!"

#Region "Port and Device"

    ''' <summary>
    ''' Fills the port lists of the TR, J.L.Cooper and TD-1 options with the ports of this machine.
    ''' </summary>
    Public Sub GetSerialPortNames()
        Dim names() As String = IO.Ports.SerialPort.GetPortNames()
        Array.Sort(names)
        For Each combo As ComboBox In New ComboBox() {Preferences.cmbTRComPort, Preferences.cmbJLCComPort, Preferences.cmbDM500ComPort}
            combo.Items.Clear()
            combo.Items.AddRange(names)
            If names.Length > 0 Then combo.SelectedIndex = 0
        Next
    End Sub

    Public Sub DM500_Activation(ByVal state As Boolean)
        If state Then
            SystemMessages.AddSystemMessage("Activating TD-1 Display...", "Remote")
            Dim portName As String = "COM1"
            Try
                If Preferences.cmbDM500ComPort.Items.Count > 0 Then portName = CStr(Preferences.cmbDM500ComPort.Items(Preferences.cmbDM500ComPort.SelectedIndex))
                COMPort1_Open(portName, 9600)
            Catch ex As Exception
                Show_ComPortError("TD-1 Display")
            End Try
            If Not MainForm.COMPort1.IsOpen Then
                SystemMessages.AddSystemMessage("COM Port for TD-1 Display could not be opened!", "Remote")
                Preferences.chkDM500Enabled.Checked = False
                Exit Sub
            End If
            ResetComQueue()
            MainForm.Com1Timer.Interval = 10
            MainForm.Com1Timer.Enabled = True
            DM500Pageoffset = 0
            DM500ActiveChannel = SelectedChannel
            DM500_Send(ESC & "C0")
            DM500_Set_Display_Brightness(Preferences.cmbDM500Brightness.SelectedIndex + 1)
            DM500_Set_Display_Style()
        Else
            SystemMessages.AddSystemMessage("Deactivating TD-1 Display...", "Remote")
            MainForm.Com1Timer.Enabled = False
            ResetComQueue()
            Try
                If MainForm.COMPort1.IsOpen Then MainForm.COMPort1.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Called once a second while CTS is low. Nothing queued can go out, so the queue is replaced
    ''' by one full redraw of the active screen, which is sent when the display comes back.
    ''' </summary>
    Public Sub DM500_Device_Offline_Alert()
        ResetComQueue()
        DM500_Draw_PreviousScreen(DM500ActiveScreen)
    End Sub

    Public Sub DM500_Send_Text(ByVal text As String, ByVal column As Integer, ByVal row As Integer, ByVal inverted As Boolean, ByVal flashing As Boolean)
        DM500_Send(ESC & "O" & column & "," & row & If(inverted, ESC & "I", "") & If(flashing, ESC & "B", "") & text & If(inverted Or flashing, ESC & "N", ""))
    End Sub

    Private Sub DM500_Send(ByVal command As String, Optional ByVal delay As Integer = 0)
        ' The queue also serves the TR remotes, so nothing is queued while the display is off.
        If Preferences.chkDM500Enabled.Checked Then FillComQueue(command, delay)
    End Sub

    Public Sub DM500_Clear_Display()
        DM500_Send(Chr(12))
    End Sub

    Public Sub DM500_Set_Display_Brightness(ByVal level As Integer)
        DM500_Send(ESC & "L" & level)
    End Sub

    ''' <summary>
    ''' Sets the channels on the sound list from the size option and the page offset.
    ''' </summary>
    Public Sub DM500_Set_Display_Size()
        DM500DisplayedLower = DM500Pageoffset + 1
        DM500DisplayedUpper = DM500Pageoffset + DM500Counts(DM500_Size())
    End Sub

    ''' <summary>
    ''' Shows the sound list in the chosen size, with the preset list for size 3.
    ''' </summary>
    Public Sub DM500_Set_Display_Style()
        DM500ActiveScreen = 1
        DM500_Set_Display_Size()
        DM500_Draw_Soundlist()
        If DM500_Size() = 3 Then DM500_Draw_PresetList()
    End Sub

    Public Function DM500_Convert_Characters(ByVal text As String) As String
        Return EA408ConvertCharacters(text)
    End Function

    Private Function DM500_Size() As Integer
        Dim options() As RadioButton = DM500_SizeOptions()
        For i As Integer = 0 To 5
            If options(i).Checked Then Return i
        Next
        Return 2
    End Function

    Private Function DM500_SizeOptions() As RadioButton()
        Return New RadioButton() {Preferences.optDM500Size_0, Preferences.optDM500Size_1, Preferences.optDM500Size_2, Preferences.optDM500Size_3, Preferences.optDM500Size_4, Preferences.optDM500Size_5}
    End Function

    Private Function T(ByVal english As String, ByVal german As String) As String
        Return If(UILanguage = "english", english, german)
    End Function

#End Region

#Region "Sound List"

    ''' <summary>
    ''' Where a channel's line is on the sound list: sizes 0 and 1 use every other row of the
    ''' full width (size 1 puts the options below), 2 has 8 rows, 3 leaves columns 28 to 40 to the
    ''' preset list, and 4 and 5 have two and four columns.
    ''' </summary>
    Private Function DM500_Cell(ByVal channel As Integer, ByRef col As Integer, ByRef row As Integer, ByRef width As Integer) As Boolean
        If DM500ActiveScreen <> 1 Or channel < DM500DisplayedLower Or channel > DM500DisplayedUpper Or channel > 64 Then Return False
        Dim index As Integer = channel - DM500DisplayedLower
        col = 1
        row = index + 1
        width = 40
        Select Case DM500_Size()
            Case 0, 1 : row = index * 2 + 1
            Case 3 : width = 26
            Case 4 : col = (index \ 8) * 20 + 1 : row = index Mod 8 + 1 : width = 20
            Case 5 : col = (index \ 8) * 10 + 1 : row = index Mod 8 + 1 : width = 10
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Number, cursor mark (Chr(16)) or ":", name with its play and stop group, and the time when
    ''' the line has room for it.
    ''' </summary>
    Private Function DM500_CellText(ByVal channel As Integer, ByVal width As Integer, ByRef timeShown As Boolean) As String
        Dim timeWidth As Integer = 8 - DM500HMS
        Dim name As String = DM500_Convert_Characters(DM500Names(channel))
        If name <> "" And Not name.Contains(">") Then
            Dim groups As String = ""
            If Preset_TempBuffer.PlayGroup(channel) <> "-" Then groups = "P" & Preset_TempBuffer.PlayGroup(channel)
            If Preset_TempBuffer.StopGroup(channel) <> "-" Then groups &= If(groups = "", "", "/") & "S" & Preset_TempBuffer.StopGroup(channel)
            If groups <> "" Then name = groups & ":" & name
        End If
        Dim nameWidth As Integer = width - 3
        timeShown = nameWidth - timeWidth - 1 >= 4
        If timeShown Then nameWidth -= timeWidth + 1
        If Len(name) > nameWidth Then name = Left(name, nameWidth - 1) & "~"
        DM500_CellText = Format(channel, "00") & If(channel = DM500ActiveChannel, Chr(16), ":") & LSet(name, nameWidth)
        If timeShown Then DM500_CellText &= " " & RSet(Right(DM500Times(channel), timeWidth), timeWidth)
    End Function

    ''' <summary>
    ''' Draws a channel's line, or only its time, with the first DM500InvertedCharacters characters
    ''' inverted and the whole line flashing while the channel is paused.
    ''' </summary>
    Private Sub DM500_Draw_Cell(ByVal channel As Integer, Optional ByVal timeOnly As Boolean = False)
        Dim col, row, width As Integer
        Dim timeShown As Boolean
        If Not DM500_Cell(channel, col, row, width) Then Exit Sub
        Dim text As String = DM500_CellText(channel, width, timeShown)
        If timeOnly And Not timeShown Then Exit Sub
        Dim inverted As Integer = Math.Min(DM500InvertedCharacters(channel), Len(text))
        Dim flash As Boolean = ADJS_ChannelIsPaused(channel)
        DM500PausedShown(channel) = flash
        Dim first As Integer = If(timeOnly, Len(text) - (8 - DM500HMS) + 1, 1)
        If first <= inverted Then DM500_Send_Text(Mid(text, first, inverted - first + 1), col + first - 1, row, True, flash)
        first = Math.Max(first, inverted + 1)
        If first <= Len(text) Then DM500_Send_Text(Mid(text, first), col + first - 1, row, False, flash)
    End Sub

    Private Function DM500_ChannelName(ByVal channel As Short) As String
        If Preset_TempBuffer.IsCaption(channel) Then Return Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel))
        If ADJS_SoundIsLoaded(channel) Then Return ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)
        Return ""
    End Function

    Public Sub DM500_Draw_Soundlist()
        DM500ActiveScreen = 1
        DM500_Send(Chr(12))
        For channel As Short = CShort(DM500DisplayedLower) To CShort(Math.Min(DM500DisplayedUpper, 64))
            DM500Names(channel) = DM500_ChannelName(channel)
            If DM500Times(channel) = "" Then DM500Times(channel) = If(ADJS_SoundIsLoaded(channel), ADJS_GetSoundLengthString(channel), "00:00:00")
            DM500_Draw_Cell(channel)
            If DM500_Size() = 1 Then
                For Each opt As Integer In New Integer() {1, 2, 3, 4, 5, 7}
                    DM500_Draw_ChannelOptionsLine(channel, opt)
                Next
            End If
        Next
    End Sub

    Public Sub DM500_Draw_Soundlist_8B()
        DM500_Draw_Soundlist()
    End Sub

    ''' <summary>
    ''' With follow set, turns to the page that holds the channel; draws only when the page changes.
    ''' </summary>
    Public Sub DM500_Draw_Soundlist_Conditional(ByVal channel As Integer, ByVal follow As Boolean)
        If Not follow Or DM500ActiveScreen <> 1 Or channel < 1 Then Exit Sub
        If channel >= DM500DisplayedLower And channel <= DM500DisplayedUpper Then Exit Sub
        Dim count As Integer = DM500Counts(DM500_Size())
        DM500Pageoffset = ((channel - 1) \ count) * count
        DM500_Set_Display_Style()
    End Sub

    Public Sub DM500_Draw_Pages(ByVal forward As Boolean)
        If DM500ActiveScreen <> 1 Then Exit Sub
        Dim count As Integer = DM500Counts(DM500_Size())
        If forward And DM500Pageoffset + count < ADJS_AudioChannels Then
            DM500Pageoffset += count
        ElseIf Not forward And DM500Pageoffset >= count Then
            DM500Pageoffset -= count
        Else
            Exit Sub
        End If
        DM500_Set_Display_Style()
    End Sub

    Public Sub DM500_Switch_To_Next_Display_View()
        DM500_Switch_Display_View(1)
    End Sub

    Public Sub DM500_Switch_To_Previous_Display_View()
        DM500_Switch_Display_View(5)
    End Sub

    ''' <summary>
    ''' Steps through the six sizes; size 5 is skipped while its option is disabled (TR-4 mode).
    ''' </summary>
    Private Sub DM500_Switch_Display_View(ByVal stepSize As Integer)
        If Not Preferences.chkDM500Enabled.Checked Then Exit Sub
        Dim options() As RadioButton = DM500_SizeOptions()
        Dim size As Integer = DM500_Size()
        Do
            size = (size + stepSize) Mod 6
        Loop Until options(size).Enabled
        options(size).Checked = True
        DM500Pageoffset = 0
        DM500_Set_Display_Style()
    End Sub

    Public Sub DM500_Draw_SoundName(ByVal name As String, ByVal channel As Short, ByVal inverted As Integer)
        If channel < 1 Or channel > 64 Then Exit Sub
        DM500Names(channel) = name
        DM500InvertedCharacters(channel) = inverted
        DM500_Draw_Cell(channel)
    End Sub

    Public Sub DM500_Draw_SoundTime(ByVal time As String, ByVal channel As Short)
        If channel < 1 Or channel > 64 Then Exit Sub
        DM500Times(channel) = time
        DM500_Draw_Cell(channel, True)
    End Sub

    Public Sub DM500_Draw_Spool_Time(ByVal channel As Short)
        DM500_Draw_SoundTime(ADJS_GetPlaybackPositionString(channel, True, False), channel)
    End Sub

    Public Sub DM500_Draw_ProgressBar(ByVal channel As Short)
        Dim col, row, width As Integer
        If Not DM500_Cell(channel, col, row, width) Then Exit Sub
        Dim inverted As Integer = CInt(width * ADJS_GetPlaybackPositionAsPercent(channel) / 100)
        If inverted = DM500InvertedCharacters(channel) Then Exit Sub
        DM500InvertedCharacters(channel) = inverted
        DM500_Draw_Cell(channel)
    End Sub

    Public Sub DM500_Clear_ProgressBar(ByVal channel As Short)
        If channel < 1 Or channel > 64 Then Exit Sub
        If DM500InvertedCharacters(channel) = 0 Then Exit Sub
        DM500InvertedCharacters(channel) = 0
        DM500_Draw_Cell(channel)
    End Sub

    Public Sub DM500_Cursor_Mainscreen(ByVal channel As Short)
        DM500CursorOld = DM500ActiveChannel
        DM500ActiveChannel = channel
    End Sub

    Public Sub DM500_Draw_Cursor_Mainscreen()
        If DM500CursorOld <> DM500ActiveChannel Then DM500_Draw_Cell(DM500CursorOld)
        DM500_Draw_Cell(DM500ActiveChannel)
        DM500CursorOld = DM500ActiveChannel
    End Sub

    Public Sub DM500_Draw_PauseState()
        For channel As Integer = DM500DisplayedLower To Math.Min(DM500DisplayedUpper, 64)
            If ADJS_ChannelIsPaused(channel) <> DM500PausedShown(channel) Then DM500_Draw_Cell(channel)
        Next
    End Sub

    ''' <summary>
    ''' Used by the TR-4 keys: the same redraw as an X-Keys play key.
    ''' </summary>
    Public Sub DM500_Select_Display_Channel(ByVal channel As Short)
        If Not Preferences.chkDM500Enabled.Checked Then Exit Sub
        Select Case DM500ActiveScreen
            Case 1
                DM500_Draw_Soundlist_Conditional(channel, True)
                DM500_Cursor_Mainscreen(channel)
                DM500_Draw_Cursor_Mainscreen()
                DM500_Draw_PauseState()
            Case 21
                If DM500ActiveChannel <> channel Then DM500_Draw_ChannelOptionsAll(channel, True)
            Case 22
                If DM500ActiveChannel <> channel Then DM500_Draw_ChannelOptionsAll2(channel, False)
        End Select
    End Sub

    ''' <summary>
    ''' Size 3: the presets around the selected one in columns 28 to 40.
    ''' </summary>
    Public Sub DM500_Draw_PresetList()
        If DM500ActiveScreen <> 1 Or DM500_Size() <> 3 Then Exit Sub
        DM500_Draw_List("Presets", DM500_PresetNames(), MainForm.lstPresets.SelectedIndex, False, 28, 13)
    End Sub

#End Region

#Region "Channel Options"

    Private Function DM500_OptionValue(ByVal channel As Short, ByVal opt As Integer) As String
        Dim state As Boolean
        Select Case opt
            Case 1 : state = Preset_TempBuffer.Restart(channel)
            Case 2 : state = Preset_TempBuffer.Looped(channel)
            Case 3 : state = Preset_TempBuffer.Pause(channel)
            Case 4 : state = Preset_TempBuffer.Hold(channel)
            Case 5 : state = Preset_TempBuffer.Jump(channel)
            Case 6 : state = Preset_TempBuffer.RangeEnabled(channel)
            Case 7 : state = Preset_TempBuffer.Auto(channel)
            Case 8 : Return Preset_TempBuffer.PlayGroup(channel)
            Case 9 : Return Preset_TempBuffer.StopGroup(channel)
        End Select
        Return If(state, "On", "-")
    End Function

    ''' <summary>
    ''' Size 1: the option's short name below the channel's line, inverted when it is on.
    ''' </summary>
    Public Sub DM500_Draw_ChannelOptionsLine(ByVal channel As Short, ByVal opt As Integer)
        Dim col, row, width As Integer
        If DM500_Size() <> 1 OrElse opt < 1 OrElse opt > 7 OrElse Not DM500_Cell(channel, col, row, width) Then Exit Sub
        DM500_Send_Text(DM500OptionShort(opt), 4 * opt, row + 1, DM500_OptionValue(channel, opt) <> "-", False)
    End Sub

    ''' <summary>
    ''' Screen 21: options 1 to 5 in rows 3 to 7 on the left, 6 to 9 in rows 3 to 6 on the right.
    ''' </summary>
    Public Sub DM500_Draw_ChannelOption(ByVal channel As Short, ByVal opt As Integer)
        If DM500ActiveScreen <> 21 Or channel <> DM500ActiveChannel Or opt < 1 Or opt > 9 Then Exit Sub
        Dim col As Integer = If(opt <= 5, 1, 21)
        Dim row As Integer = If(opt <= 5, opt + 2, opt - 3)
        Dim value As String = DM500_OptionValue(channel, opt)
        DM500_Send_Text(LSet(DM500OptionNames(opt), 15) & ":", col, row, False, False)
        DM500_Send_Text(LSet(value, 3), col + 16, row, value <> "-", False)
    End Sub

    Public Sub DM500_Draw_ChannelOptionsAll(ByVal channel As Short, ByVal clear As Boolean)
        DM500_Draw_ChannelHeader(21, channel, clear)
        For opt As Integer = 1 To 9
            DM500_Draw_ChannelOption(channel, opt)
        Next
    End Sub

    ''' <summary>
    ''' Screen 22: output (row 3), volume (row 5) and pan (row 7), the cursor row marked.
    ''' </summary>
    Public Sub DM500_Draw_ChannelOption2(ByVal channel As Short, ByVal opt As Integer)
        If DM500ActiveScreen <> 22 Or channel <> DM500ActiveChannel Or opt < 1 Or opt > 3 Then Exit Sub
        Dim value As String = ""
        Select Case opt
            Case 1 : value = ConvertDeviceNameToDisplayName(Preset_TempBuffer.SoundDeviceName(channel))
            Case 2 : value = Preset_TempBuffer.Volume(channel) & " dB"
            Case 3 : value = CStr(Preset_TempBuffer.Pan(channel))
        End Select
        Dim row As Integer = opt * 2 + 1
        DM500_Send_Text(If(row = DM500Cursor_Opt2_Row, Chr(16), " ") & LSet(Choose(opt, "Output", "Volume", "Pan"), 8) & ": " & LSet(value, 29), 1, row, False, False)
    End Sub

    Public Sub DM500_Draw_ChannelOptionsAll2(ByVal channel As Short, ByVal clear As Boolean)
        DM500_Draw_ChannelHeader(22, channel, clear)
        If DM500Cursor_Opt2_Row <> 5 And DM500Cursor_Opt2_Row <> 7 Then DM500Cursor_Opt2_Row = 3
        For opt As Integer = 1 To 3
            DM500_Draw_ChannelOption2(channel, opt)
        Next
    End Sub

    Private Sub DM500_Draw_ChannelHeader(ByVal screen As Integer, ByVal channel As Short, ByVal clear As Boolean)
        If DM500ActiveScreen <> screen Then clear = True
        DM500ActiveScreen = screen
        DM500ActiveChannel = channel
        If clear Then DM500_Send(Chr(12))
        DM500_Send_Text(LSet(T("Channel ", "Kanal ") & channel & ": " & DM500_Convert_Characters(DM500_ChannelName(channel)), 40), 1, 1, True, False)
    End Sub

#End Region

#Region "Lists, Preview and Messages"

    ''' <summary>
    ''' A title row and seven rows around the selected entry, which is marked and inverted.
    ''' </summary>
    Private Sub DM500_Draw_List(ByVal title As String, ByVal items() As String, ByVal selected As Integer, ByVal clear As Boolean, Optional ByVal col As Integer = 1, Optional ByVal width As Integer = 40)
        If clear Then DM500_Send(Chr(12))
        DM500_Send_Text(LSet(title, width), col, 1, True, False)
        Dim first As Integer = Math.Max(0, Math.Min(selected - 3, items.Length - 7))
        For r As Integer = 0 To 6
            Dim i As Integer = first + r
            Dim text As String = If(i < items.Length, DM500_Convert_Characters(items(i)), "")
            DM500_Send_Text(LSet(If(i = selected, Chr(16), " ") & text, width), col, r + 2, i = selected, False)
        Next
    End Sub

    Private Function DM500_PresetNames() As String()
        Dim names(MainForm.lstPresets.Items.Count - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = MainForm.lstPresets.Items(i).ToString
        Next
        Return names
    End Function

    Public Sub DM500_Draw_SoundSelector(ByVal channel As Short, ByVal clear As Boolean)
        clear = clear Or DM500ActiveScreen <> 3
        DM500ActiveScreen = 3
        DM500ActiveChannel = channel
        Dim names(Preset_TempBuffer.ChannelFileListCount(channel) - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False)
        Next
        DM500_Draw_List(T("Sound List Channel ", "Soundliste Kanal ") & channel, names, Preset_TempBuffer.PathlistIndex(channel), clear)
    End Sub

    Public Sub DM500_Draw_PresetListSelector(ByVal clear As Boolean)
        clear = clear Or DM500ActiveScreen <> 6
        DM500ActiveScreen = 6
        DM500_Draw_List("Presets", DM500_PresetNames(), MainForm.lstPresets.SelectedIndex, clear)
    End Sub

    ''' <summary>
    ''' With refill set, the folder is read again and the first file selected.
    ''' </summary>
    Public Sub DM500_Draw_SoundDirectory(ByVal refill As Boolean)
        DM500_Draw_Directory(4, SoundDirectory, Split(Split(ADJS_AudioFileFormats, "|")(1), ";"), refill, T("Load Sound to Channel ", "Sound laden in Kanal ") & SelectedChannel)
    End Sub

    Public Sub DM500_Draw_PlaylistDirectory(ByVal refill As Boolean)
        DM500_Draw_Directory(5, PlaylistDirectory, New String() {"*.tea"}, refill, T("Open Playlist", "Playlist öffnen"))
    End Sub

    Private Sub DM500_Draw_Directory(ByVal screen As Integer, ByVal folder As String, ByVal patterns() As String, ByVal refill As Boolean, ByVal title As String)
        If refill Then
            Dim files As New List(Of String)
            Dim path As String = ReturnProperPath(folder)
            If IO.Directory.Exists(path) Then
                For Each file As String In My.Computer.FileSystem.GetFiles(path, FileIO.SearchOption.SearchTopLevelOnly, patterns)
                    files.Add(IO.Path.GetFileName(file))
                Next
            End If
            If files.Count = 0 Then files.Add("")
            DM500FileList = files.ToArray()
            DM500FileListIndex = 0
        End If
        Dim clear As Boolean = refill Or DM500ActiveScreen <> screen
        DM500ActiveScreen = screen
        DM500_Draw_List(title, DM500FileList, DM500FileListIndex, clear)
    End Sub

    ''' <summary>
    ''' The position is at column 30 (German 29), one further for a two-digit channel, where the
    ''' preview keys and the position timer write it.
    ''' </summary>
    Public Sub DM500_Draw_PreviewScreen()
        DM500ActiveScreen = 10
        DM500PreviewFromChannel = If(DM500PreviewFromDisk, 0S, SelectedChannel)
        Dim number As Integer = Len(CStr(DM500PreviewFromChannel))
        Dim header As String
        If UILanguage = "english" Then
            header = LSet(If(DM500PreviewFromDisk, "Preview File", "Preview Channel " & DM500PreviewFromChannel), 16 + number)
        Else
            header = LSet(If(DM500PreviewFromDisk, "Vorhören Datei", "Vorhören Kanal " & DM500PreviewFromChannel), 15 + number)
        End If
        DM500_Send(Chr(12))
        DM500_Send_Text(header & "  Position: " & ADJS_GetPlaybackPositionString(0, True, False), 1, 1, False, False)
        DM500_Send_Text(Left(DM500_Convert_Characters(ExtractFilename(DM500PreviewSound, True)), 40), 1, 3, True, False)
        DM500_Send_Text(T("Preview Vol: ", "Vorhör-Pegel:") & Preferences.lblPreviewVolume.Text, 1, 8, False, False)
    End Sub

    ''' <summary>
    ''' Messages and editors remember the screen they cover, unless it is a message itself. The
    ''' delay keeps a short message on the display before the next command goes out.
    ''' </summary>
    Private Sub DM500_Draw_Message(ByVal screen As Integer, ByVal line1 As String, ByVal line2 As String, Optional ByVal delay As Integer = 0)
        Select Case DM500ActiveScreen
            Case 7, 8, 9, 11, 12, 13
            Case Else
                DM500PreviousScreen = DM500ActiveScreen
        End Select
        DM500ActiveScreen = screen
        DM500_Send(Chr(12))
        DM500_Send(ESC & "O1,4" & DM500_Convert_Characters(line1))
        DM500_Send(ESC & "O1,6" & DM500_Convert_Characters(line2), delay)
    End Sub

    Private Function DM500_Confirm() As String
        Return T("(Enter = Yes, Cancel = No)", "(Enter = Ja, Cancel = Nein)")
    End Function

    Public Sub DM500_Draw_Message_InitAll()
        DM500_Draw_Message(7, T("Remove all presets and sounds?", "Alle Presets und Sounds entfernen?"), DM500_Confirm())
    End Sub

    Public Sub DM500_Draw_Message_RemovePreset()
        DM500_Draw_Message(8, T("Remove the selected preset?", "Gewähltes Preset entfernen?"), DM500_Confirm())
    End Sub

    Public Sub DM500_Draw_Message_RemoveSound()
        DM500_Draw_Message(9, T("Remove the sound of channel ", "Sound entfernen aus Kanal ") & SelectedChannel & "?", DM500_Confirm())
    End Sub

    Public Sub DM500_Draw_Message_LoggingOn()
        DM500_Draw_Message(12, T("Logging on", "Protokoll an"), "", 1500)
    End Sub

    Public Sub DM500_Draw_Message_LoggingOff()
        DM500_Draw_Message(12, T("Logging off", "Protokoll aus"), "", 1500)
    End Sub

    Public Sub DM500_Draw_RenamePreset()
        If MainForm.lstPresets.SelectedIndex < 0 Then Exit Sub
        DM500_Draw_Editor(11, T("Rename Preset", "Preset umbenennen"), MainForm.lstPresets.Items(MainForm.lstPresets.SelectedIndex).ToString)
    End Sub

    Public Sub DM500_Draw_SavePlaylist()
        DM500_Draw_Editor(13, T("Save Playlist", "Playlist speichern"), If(LoadedPlaylistFile = "", "Playlist", ExtractFilename(LoadedPlaylistFile, False)))
    End Sub

    Private Sub DM500_Draw_Editor(ByVal screen As Integer, ByVal title As String, ByVal text As String)
        DM500_Draw_Message(screen, "", "")
        DM500CustomCursor_String = text
        DM500CustomCursor_StringPos = 1
        DM500CustomCursor_Column = 2
        DM500_Send_Text(LSet(title, 40), 1, 1, True, False)
        DM500_Send_Text(DM500_Convert_Characters(text), 2, 3, False, False)
        DM500_Send_Text(T("+/-: Character  </>: Move  Enter: OK", "+/-: Zeichen  </>: Bewegen  Enter: OK"), 1, 8, False, False)
        DM500_Draw_CustomCursor(DM500_Convert_Characters(Mid(text, 1, 1)), 3, 2)
    End Sub

    ''' <summary>
    ''' Redraws the character under the old cursor column plainly and the given one inverted at the
    ''' new column.
    ''' </summary>
    Public Sub DM500_Draw_CustomCursor(ByVal character As String, ByVal row As Integer, ByVal column As Integer)
        Dim old As String = Mid(DM500CustomCursor_String, Math.Max(1, DM500CustomCursor_Column - 1), 1)
        DM500_Send_Text(If(old = "", " ", DM500_Convert_Characters(old)), DM500CustomCursor_Column, row, False, False)
        DM500_Send_Text(If(character = "", " ", character), column, row, True, False)
        DM500CustomCursor_Column = column
    End Sub

    Public Sub DM500_Change_CharacterUnderCursor(ByVal up As Boolean)
        Dim pos As Integer = DM500CustomCursor_StringPos
        Dim text As String = DM500CustomCursor_String.PadRight(pos)
        Dim index As Integer = Math.Max(0, DM500Characters.IndexOf(text(pos - 1)))
        index = (index + If(up, 1, DM500Characters.Length - 1)) Mod DM500Characters.Length
        DM500CustomCursor_String = text.Remove(pos - 1, 1).Insert(pos - 1, DM500Characters(index))
        DM500_Send_Text(DM500Characters(index), DM500CustomCursor_Column, 3, True, False)
    End Sub

    Public Sub DM500_Draw_PreviousScreen(ByVal screen As Integer)
        Select Case screen
            Case 3 : DM500_Draw_SoundSelector(DM500ActiveChannel, True)
            Case 4 : DM500_Draw_SoundDirectory(False)
            Case 5 : DM500_Draw_PlaylistDirectory(False)
            Case 6 : DM500_Draw_PresetListSelector(True)
            Case 10 : DM500_Draw_PreviewScreen()
            Case 21 : DM500_Draw_ChannelOptionsAll(DM500ActiveChannel, True)
            Case 22 : DM500_Draw_ChannelOptionsAll2(DM500ActiveChannel, True)
            Case Else : DM500_Set_Display_Style()
        End Select
    End Sub

#End Region

#Region "Keys"

    ''' <summary>
    ''' Up and down move the cursor channel (sound list, screen 21), the cursor row (screen 22), the
    ''' list entry (screens 3 to 6, up is the previous one) or the character (screens 11 and 13).
    ''' </summary>
    Public Sub DM500_Dispatch_UpDownKeys(ByVal up As Boolean)
        Dim channel As Short = CShort(SelectedChannel + If(up, -1, 1))
        Select Case DM500ActiveScreen
            Case 1, 21
                If channel < 1 Or channel > ADJS_AudioChannels Then Exit Sub
                SelectChannel(channel)
                If DM500ActiveScreen = 21 Then
                    DM500_Draw_ChannelOptionsAll(channel, False)
                Else
                    DM500_Draw_Soundlist_Conditional(channel, True)
                    DM500_Cursor_Mainscreen(channel)
                    DM500_Draw_Cursor_Mainscreen()
                End If
            Case 3, 4, 5, 6
                DM500_Dispatch_PlusMinusKeys(Not up)
            Case 22
                DM500Cursor_Opt2_Row += If(up, -2, 2)
                If DM500Cursor_Opt2_Row < 3 Then DM500Cursor_Opt2_Row = 7
                If DM500Cursor_Opt2_Row > 7 Then DM500Cursor_Opt2_Row = 3
                DM500_Draw_ChannelOptionsAll2(DM500ActiveChannel, False)
            Case 11, 13
                DM500_Change_CharacterUnderCursor(up)
        End Select
    End Sub

    ''' <summary>
    ''' Left and right turn the page (sound list, seven files on screens 4 and 5), switch between
    ''' screens 21 and 22, or move the editing cursor.
    ''' </summary>
    Public Sub DM500_Dispatch_LeftRightKeys(ByVal right As Boolean)
        Select Case DM500ActiveScreen
            Case 1
                DM500_Draw_Pages(right)
            Case 4, 5
                DM500FileListIndex = Math.Max(0, Math.Min(DM500FileList.Length - 1, DM500FileListIndex + If(right, 7, -7)))
                DM500_Draw_PreviousScreen(DM500ActiveScreen)
            Case 21, 22
                If right Then
                    DM500_Draw_ChannelOptionsAll2(DM500ActiveChannel, True)
                Else
                    DM500_Draw_ChannelOptionsAll(DM500ActiveChannel, True)
                End If
            Case 11, 13
                If right And DM500CustomCursor_Column < 41 Then
                    DM500CustomCursor_StringPos += 1
                    DM500_Draw_CustomCursor(DM500_Convert_Characters(Mid(DM500CustomCursor_String, DM500CustomCursor_StringPos, 1)), 3, DM500CustomCursor_Column + 1)
                ElseIf Not right And DM500CustomCursor_Column > 2 Then
                    DM500CustomCursor_StringPos -= 1
                    DM500_Draw_CustomCursor(DM500_Convert_Characters(Mid(DM500CustomCursor_String, DM500CustomCursor_StringPos, 1)), 3, DM500CustomCursor_Column - 1)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Plus and minus step the channel's sound (screen 3), the file (4, 5), the preset (6), the
    ''' value in the cursor row (22) or the character (11, 13).
    ''' </summary>
    Public Sub DM500_Dispatch_PlusMinusKeys(ByVal plus As Boolean)
        Dim channel As Short = DM500ActiveChannel
        Select Case DM500ActiveScreen
            Case 3
                If plus Then JumpToNext_Chain(channel) Else JumpToPrevious_Chain(channel)
                SetVisibleEntry()
                DM500_Draw_SoundSelector(channel, False)
            Case 4, 5
                DM500FileListIndex = Math.Max(0, Math.Min(DM500FileList.Length - 1, DM500FileListIndex + If(plus, 1, -1)))
                DM500_Draw_PreviousScreen(DM500ActiveScreen)
            Case 6
                If plus Then Next_Preset() Else Previous_Preset()
                DM500_Draw_PresetListSelector(False)
            Case 22
                Select Case DM500Cursor_Opt2_Row
                    Case 3
                        Inc_Dec_OutputDevice(channel, plus)
                        DM500_Draw_ChannelOption2(channel, 1)
                    Case 5 : Inc_Dec_Volume(channel, plus, 1)
                    Case 7 : Inc_Dec_Pan(channel, plus, 1)
                End Select
            Case 11, 13
                DM500_Change_CharacterUnderCursor(plus)
        End Select
    End Sub

    ''' <summary>
    ''' Enter carries out the screen's action and returns to the sound list or to the covered screen.
    ''' </summary>
    Public Sub DM500_Dispatch_EnterKey()
        Dim entry As String = ""
        Dim index As Integer = MainForm.lstPresets.SelectedIndex
        Select Case DM500ActiveScreen
            Case 4, 5
                entry = DM500FileList(DM500FileListIndex)
                If entry = "" Then Exit Sub
                If DM500ActiveScreen = 4 Then
                    LoadSound(SelectedChannel, ReturnProperPath(SoundDirectory) & entry)
                Else
                    Open_Playlist(ReturnProperPath(PlaylistDirectory) & entry, True)
                End If
            Case 7
                RemovePresetsAndSounds()
                Add_Preset()
                LoadedPlaylistPath = ""
            Case 8
                If MainForm.lstPresets.Items.Count > 1 Then
                    Remove_Preset(index)
                    SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
                    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
                    SelectChannel(1)
                End If
            Case 9
                Cut_Sound(SelectedChannel)
            Case 10
                If Not DM500PreviewFromDisk Then Exit Sub
                Preview_Stop()
                LoadSound(SelectedChannel, DM500PreviewSound)
            Case 11
                entry = Trim(DM500CustomCursor_String)
                If entry <> "" And index >= 0 Then
                    Preset(index + 1).Name = entry
                    MainForm.lstPresets.Items(index) = entry
                End If
            Case 13
                entry = Trim(DM500CustomCursor_String)
                If entry <> "" Then SavePlaylist(ReturnProperPath(PlaylistDirectory) & entry & ".tea")
        End Select
        Select Case DM500ActiveScreen
            Case 7, 8, 9, 11, 13 : DM500_Draw_PreviousScreen(DM500PreviousScreen)
            Case Else : DM500_Draw_PreviousScreen(1)
        End Select
    End Sub

    Public Sub DM500_Dispatch_CancelKey()
        Select Case DM500ActiveScreen
            Case 10
                Preview_Stop()
                DM500_Draw_PreviousScreen(DM500PreviewReturnScreen)
            Case 7, 8, 9, 11, 12, 13
                DM500_Draw_PreviousScreen(DM500PreviousScreen)
            Case Else
                DM500_Draw_PreviousScreen(1)
        End Select
    End Sub

#End Region

End Module
