' Loads a saved playlist file into the shared Preset array and then refreshes the main window and
' any enabled external displays. Open_Playlist reads the first line through ReadFileformat, picks
' a version-specific reader from that format mark, and checks PlaylistReadFailed afterwards,
' because each reader catches its own errors and returns normally. Readers consume the file
' strictly line by line in a fixed order with no field names, so any change to the order of
' ReadLine calls shifts every later value. Older and unrecognised formats are rejected with a
' dialog, or with a status-bar text when silent is set.
Imports System
Imports System.IO
Imports System.Text
Imports C1.C1Zip

Partial Module File_ReadWrite

    ' Set by a playlist reader when it stops on an error, so Open_Playlist does not use the data.
    Private PlaylistReadFailed As Boolean

    ''' <summary>
    ''' Opens FileName as the current playlist; silent suppresses message boxes, and for the
    ''' rejected 3.x and 4.0/4.1 formats the text goes to the status bar instead. The UI is only
    ''' refreshed after a reader has returned without setting PlaylistReadFailed.
    ''' </summary>
    Public Sub Open_Playlist(ByVal FileName As String, ByVal silent As Boolean)
        Dim FileFormat As String


        ' ReadFileformat has no handler of its own, so an I/O error there lands here; errors
        ' inside the readers are handled in the readers themselves.
        On Error GoTo Error_Handler

        ' An empty name, or a missing file, returns before the wait message is shown, so nothing
        ' needs closing.
        If FileName = "" Then Exit Sub
        If Not File.Exists(FileName) Then Exit Sub

        ' Only "english" and "deutsch" set the label; any other UILanguage value leaves the
        ' previous label text in place.
        If UILanguage = "english" Then Message.lblMessage.Text = "Opening Playlist - please wait ..."
        If UILanguage = "deutsch" Then Message.lblMessage.Text = "Öffne Playlist - bitte warten ..."
        Message.Show()
        ' Refresh forces the wait message to paint now, since the read below runs without giving
        ' the form a chance to repaint.
        Message.Refresh()

        FileFormat = ""
        ' Cleared before each load because the flag is module-level and would otherwise still hold
        ' the result of the previous read.
        PlaylistReadFailed = False
        FileFormat = ReadFileformat(FileName)
        Select Case FileFormat
            ' These format marks are recognised but never read; they branch to a label that only
            ' informs the user, and the presets already loaded stay untouched.
            Case "Fileformat 16", "Fileformat 15", "Fileformat 14", "Fileformat 13", "Fileformat 12", "Fileformat 11", "Fileformat 10"
                GoTo UnknownPreasetFormat
            Case "Fileformat 17" '--- From Teatro 3.6.x -------------
                ' The reset runs before the reader, so it has already happened even if the read
                ' then fails and Open_Playlist exits at the failure check.
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormatT3_6(FileName)
                FileFormatMustBeChecked = True

            ' 4.0 and 4.1 are rejected; their reader subs exist below but are not called from
            ' here.
            Case "{Teatro Playlist Fileformat 4.0}", "{Teatro Playlist Fileformat 4.1}" '--- From Teatro 4.0 -------------
                GoTo UnknownPreasetFormat2
            Case "{Teatro Playlist Fileformat 4.2}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_2(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.3}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_3(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.4}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_4(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.5}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_5(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.6}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_6(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.7}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_7(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 4.8}" '--- From Teatro 4.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_4_8(FileName)
                FileFormatMustBeChecked = True

            Case "{Teatro Playlist Fileformat 5.0}" '--- From Teatro 5.0 -------------
                Presets.RemovePresetsAndSounds()
                ReadPlaylistFormat_5_0(FileName)
                ' Format 5.0 is the only accepted format that leaves FileFormatMustBeChecked
                ' False; all older accepted formats set it True.
                FileFormatMustBeChecked = False


            Case Else '-------------
                ' An unrecognised or empty first line lands here; no reset or reader has run, so
                ' the previous playlist stays loaded, and in silent mode nothing is reported at
                ' all.
                Message.Close()
                If silent = False Then
                    If UILanguage = "english" Then
                        MessageBox.Show("Unknown File format!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Unbekanntes Dateiformat!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                Exit Sub
        End Select

        ' A reader that hit an error has set this flag; stopping here keeps a partly filled preset
        ' set from being named, recalled or added to the recent list.
        If PlaylistReadFailed Then
            Message.Close()
            Exit Sub
        End If

        LoadedPlaylistName = ExtractFilename(FileName, False)
        MainForm.lblPlaylist.Text = LoadedPlaylistName
        Presets.Recall_Preset_Names()

        ' Display clearing and the TR-2 reinitialisation happen before preset 1 is recalled, so
        ' the recall draws onto a fresh screen.
        If Preferences.chkDM500Enabled.Checked = True Then
            DM500_Clear_Display()
        End If

        If Preferences.chkTREnabled.Checked = True Then
            Select Case RS232Remotes.ComMode
                Case "TR-1"
                Case "TR-2"
                    EA408InitDisplay()
                    EA408MainScreen(True)
                Case Else
            End Select
        End If


        ' Preset 1 is recalled with the arguments 1 and 64, matching the 64 sound slots each
        ' reader fills per preset.
        Recall_Preset(Preset(1), 1, 64, False, False, True)
        SelectChannel(1)
        SelectedPreset = 1
        ' The preset list box is zero-based while presets are one-based, so SelectedPreset 1
        ' corresponds to SelectedIndex 0.
        MainForm.lstPresets.SelectedIndex = 0
        ' The playlist now matches the file on disk, so there are no unsaved changes to warn
        ' about.
        PlaylistMustBeSaved = False

        ' Reached only after a successful read, so failed or rejected files never enter the recent
        ' list.
        Add_RecentPlaylist(FileName)

        ' The DM500 preset list is drawn only when its size option 3 is selected as well as the
        ' display being enabled.
        If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
            DM500_Draw_PresetList()
        End If

        If Preferences.chkTREnabled.Checked = True Then
            Select Case RS232Remotes.ComMode
                Case "TR-1"
                    EA9710DrawPresetList()
                Case "TR-2"
                    EA408DrawPresetList()
                Case "TR-3"
                    Draw_Preset_Names()
                Case Else
            End Select
        End If

        If UILanguage = "english" Then
            MainForm.stbStatus.Text = "Playlist loaded: " + FileName
        Else
            MainForm.stbStatus.Text = "Playlist geladen: " + FileName
        End If

        ' Path and full file name are stored last, after all loading and drawing have succeeded.
        LoadedPlaylistPath = ExtractPathname(FileName)
        LoadedPlaylistFile = FileName

        Message.Close()

        Exit Sub
' Closing the wait message first keeps it from staying on screen behind the error report.
Error_Handler:
        Message.Close()
        ReportError("Open_Playlist")
        Exit Sub
' Jumped to for the 3.x-era marks 10 to 16; the text names 3.6.x (format 17) as the only
' importable older version.
UnknownPreasetFormat:
        Message.Close()
        If silent = False Then
            If UILanguage = "english" Then
                MessageBox.Show("Teatro 4 can only import playlists saved with Teatro v3.6.x!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Teatro 4 kann nur Playlisten von Teatro v3.6.x importieren!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Teatro 4 can only import playlists saved with Teatro v3.6.x!"
            Else
                MainForm.stbStatus.Text = "Teatro 4 kann nur Playlisten von Teatro v3.6.x importieren!"
            End If
        End If
        Exit Sub

' Unlike the label above, this one also tells the enabled serial remote about the rejected file,
' then falls through to End Sub.
UnknownPreasetFormat2:
        Message.Close()
        If silent = False Then
            If UILanguage = "english" Then
                MessageBox.Show("Loading of old Teatro 4 playlists is not supported!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Importieren von älteren Teatro 4 Playlisten wird nicht unterstützt!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Loading of old Teatro 4 playlists is not supported!"
            Else
                MainForm.stbStatus.Text = "Importieren von älteren Teatro 4 Playlisten wird nicht unterstützt!"
            End If
        End If

        If Preferences.chkTREnabled.Checked = True Then
            Select Case RS232Remotes.ComMode
                Case "TR-1"
                    EA9710OldPlaylistError()
                Case "TR-2"
                    EA408OldPlaylistError()
                Case "TR-3"
                    Draw_Preset_Names()
                Case Else
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Returns the first line of the file, read as ASCII, which holds the format mark; an empty
    ''' file gives Nothing, which matches no Case in Open_Playlist and is treated as unknown.
    ''' </summary>
    Public Function ReadFileformat(filename As String) As String
        Dim FileStream As New FileStream(filename, FileMode.Open, FileAccess.Read)
        Dim ProjectReader As New StreamReader(FileStream, System.Text.Encoding.ASCII)
        'Read file format
        ReadFileformat = ProjectReader.ReadLine()
        ProjectReader.Close()
        FileStream.Close()
        FileStream.Dispose()
    End Function


    Public Sub ReadPlaylistFormat_4_0(ByVal FileName As String)


    End Sub

    Public Sub ReadPlaylistFormat_4_1(ByVal FileName As String)
    End Sub

    Public Sub ReadPlaylistFormat_4_2(ByVal FileName As String)
        ' After an error the streams are closed and it is reported, but control returns normally.
        ' The caller then sees the failure flag and stops before using the partly read presets.
        On Error GoTo Error_Handler

        ' Reads the 4.2 layout: a format line, a preset count, then per preset an index line, a
        ' name and 64 sound blocks of 31 lines each (1984 lines), followed by that preset's
        ' channel file lists ending in "~".
        Dim FileStream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim ProjectReader As New StreamReader(FileStream)
        Dim PresetCount As Integer = 1, FileListChannel As Short = 0, FileIndex As Integer = 0
        Dim FileListLine As String = ""


        ProjectReader.ReadLine() 'FileFormat
        ' PresetCount comes from the file; a count larger than the Preset array raises an
        ' out-of-range error that the handler turns into a failed read.
        PresetCount = CInt(ProjectReader.ReadLine())

        ' The index lines in the file are read and ignored, so the order of the blocks alone
        ' decides which slot each preset fills.
        For presetIndex As Integer = 1 To PresetCount
            ProjectReader.ReadLine() 'Index
            With Preset(presetIndex)
                .Name = ProjectReader.ReadLine() 'Name
                'Read sound file and properties
                For sound As Short = 1 To 64
                    ProjectReader.ReadLine() 'Index
                    .Info(sound) = ProjectReader.ReadLine() 'Info
                    .LoadedSoundFile(sound) = ProjectReader.ReadLine() 'LoadedSoundFile
                    .PathlistIndex(sound) = CInt(ProjectReader.ReadLine()) 'PathlistIndex
                    .SoundDeviceName(sound) = ProjectReader.ReadLine() 'SoundDeviceName
                    ' SurroundSpeaker is not stored in this format, so every sound gets 0.
                    .SurroundSpeaker(sound) = 0
                    .CueInPoint(sound) = CInt(ProjectReader.ReadLine()) 'CueInPoint
                    ' CSng and the other VB conversions parse with the current culture, so a
                    ' decimal separator written under a different culture can fail or change the
                    ' value.
                    .Volume(sound) = CSng(ProjectReader.ReadLine()) 'Volume
                    .Pan(sound) = CInt(ProjectReader.ReadLine()) 'Pan
                    .Varispeed(sound) = CInt(ProjectReader.ReadLine()) 'Varispeed
                    .RangeStart(sound) = CInt(ProjectReader.ReadLine()) 'RangeStart
                    .RangeEnd(sound) = CInt(ProjectReader.ReadLine()) 'RangeEnd
                    .RangeEnabled(sound) = CBool(ProjectReader.ReadLine()) 'RangeEnabled
                    .FadeIn(sound) = ProjectReader.ReadLine() 'FadeIn
                    .FadeInCurve(sound) = ProjectReader.ReadLine() 'FadeInCurve
                    .FadeOut(sound) = ProjectReader.ReadLine() 'FadeOut
                    .FadeOutCurve(sound) = ProjectReader.ReadLine() 'FadeOutCurve
                    .FadesEnabled(sound) = CBool(ProjectReader.ReadLine()) 'FadesEnabled
                    .Restart(sound) = CBool(ProjectReader.ReadLine()) 'ReStart
                    .Looped(sound) = CBool(ProjectReader.ReadLine()) 'Looped
                    .Pause(sound) = CBool(ProjectReader.ReadLine()) 'Pause
                    .Hold(sound) = CBool(ProjectReader.ReadLine()) 'Hold
                    .Jump(sound) = CBool(ProjectReader.ReadLine()) 'Jump
                    .Auto(sound) = CBool(ProjectReader.ReadLine()) 'Auto
                    .PlayGroup(sound) = ProjectReader.ReadLine() 'PlayGroup
                    .StopGroup(sound) = ProjectReader.ReadLine() 'StopGroup
                    ' CByte raises an error for values outside 0 to 255, which ends the whole read
                    ' through the handler.
                    .MidiInNote(sound) = CByte(ProjectReader.ReadLine()) 'MidiInNote
                    .MidiInChannel(sound) = CByte(ProjectReader.ReadLine()) 'MidiInChannel
                    .MidiOutNote(sound) = CByte(ProjectReader.ReadLine()) 'MidiOutNote
                    .MidiOutChannel(sound) = CByte(ProjectReader.ReadLine()) 'MidiOutChannel

                    ' The 4.2 layout has two more lines per sound after the MIDI values; they are
                    ' read only to keep the position and are discarded.
                    FileListLine = ProjectReader.ReadLine()
                    FileListLine = ProjectReader.ReadLine()
                Next

                ' Read Channel File Lists
                FileListChannel = 0
                ' End of stream also stops the scan, so a missing "~" in the last preset does not
                ' loop forever.
                Do While (ProjectReader.EndOfStream = False)
                    FileListLine = ProjectReader.ReadLine()
                    If FileListLine = "~" Then
                        'End of File Lists
                        Exit Do
                    ElseIf Left(FileListLine, 16) = "{ChannelFileList" Then
                        ' The channel number comes from the order of headers, not from the header
                        ' text: the first "{ChannelFileList" line selects channel 1, the second
                        ' channel 2, and paths following the second go to (2, 0), (2, 1) and so
                        ' on.
                        FileListChannel = FileListChannel + 1
                        FileIndex = 0
                    Else
                        'File Path
                        Preset(presetIndex).ChannelFileList_FilePath(FileListChannel, FileIndex) = FileListLine
                        ' Each path line goes to the next index of the current channel; a path
                        ' before the first header would go to channel 0.
                        FileIndex = FileIndex + 1
                    End If
                Loop '--- End of File Lists.
            End With
        Next

        ' On success the streams are closed here; the error path closes them again in the handler
        ' instead.
        ProjectReader.Close()
        FileStream.Close()
        FileStream.Dispose()

        Exit Sub

Error_Handler:
        ProjectReader.Close()
        FileStream.Close()
        FileStream.Dispose()
        ' This flag is what tells Open_Playlist to abandon the load after this sub returns.
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormat_4_2")
    End Sub

    ''' <summary>
    ''' Reads the 4.3 layout: like 4.2 but each sound block has 29 lines (1856 per preset, no
    ''' trailing pair), each preset adds a 301-line PIO block before its file lists, and one further
    ''' PIO block follows the last preset.
    ''' </summary>
    Public Sub ReadPlaylistFormat_4_3(ByVal FileName As String)
        On Error GoTo Error_Handler

        Dim FileStream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim ProjectReader As New StreamReader(FileStream)
        Dim PresetCount As Integer = 1, FileListChannel As Short = 0, FileIndex As Integer = 0
        Dim FileListLine As String = ""


        ProjectReader.ReadLine() 'FileFormat
        PresetCount = CInt(ProjectReader.ReadLine())

        For presetIndex As Integer = 1 To PresetCount
            ProjectReader.ReadLine() 'Index
            With Preset(presetIndex)
                .Name = ProjectReader.ReadLine() 'Name
                'Read sound file and properties
                For sound As Short = 1 To 64
                    ProjectReader.ReadLine() 'Index
                    .Info(sound) = ProjectReader.ReadLine() 'Info
                    .LoadedSoundFile(sound) = ProjectReader.ReadLine() 'LoadedSoundFile
                    .PathlistIndex(sound) = CInt(ProjectReader.ReadLine()) 'PathlistIndex
                    .SoundDeviceName(sound) = ProjectReader.ReadLine() 'SoundDeviceName
                    .SurroundSpeaker(sound) = 0
                    .CueInPoint(sound) = CInt(ProjectReader.ReadLine()) 'CueInPoint
                    .Volume(sound) = CSng(ProjectReader.ReadLine()) 'Volume
                    .Pan(sound) = CInt(ProjectReader.ReadLine()) 'Pan
                    .Varispeed(sound) = CInt(ProjectReader.ReadLine()) 'Varispeed
                    .RangeStart(sound) = CInt(ProjectReader.ReadLine()) 'RangeStart
                    .RangeEnd(sound) = CInt(ProjectReader.ReadLine()) 'RangeEnd
                    .RangeEnabled(sound) = CBool(ProjectReader.ReadLine()) 'RangeEnabled
                    .FadeIn(sound) = ProjectReader.ReadLine() 'FadeIn
                    .FadeInCurve(sound) = ProjectReader.ReadLine() 'FadeInCurve
                    .FadeOut(sound) = ProjectReader.ReadLine() 'FadeOut
                    .FadeOutCurve(sound) = ProjectReader.ReadLine() 'FadeOutCurve
                    .FadesEnabled(sound) = CBool(ProjectReader.ReadLine()) 'FadesEnabled
                    .Restart(sound) = CBool(ProjectReader.ReadLine()) 'ReStart
                    .Looped(sound) = CBool(ProjectReader.ReadLine()) 'Looped
                    .Pause(sound) = CBool(ProjectReader.ReadLine()) 'Pause
                    .Hold(sound) = CBool(ProjectReader.ReadLine()) 'Hold
                    .Jump(sound) = CBool(ProjectReader.ReadLine()) 'Jump
                    .Auto(sound) = CBool(ProjectReader.ReadLine()) 'Auto
                    .PlayGroup(sound) = ProjectReader.ReadLine() 'PlayGroup
                    .StopGroup(sound) = ProjectReader.ReadLine() 'StopGroup
                    .MidiInNote(sound) = CByte(ProjectReader.ReadLine()) 'MidiInNote
                    .MidiInChannel(sound) = CByte(ProjectReader.ReadLine()) 'MidiInChannel
                    .MidiOutNote(sound) = CByte(ProjectReader.ReadLine()) 'MidiOutNote
                    .MidiOutChannel(sound) = CByte(ProjectReader.ReadLine()) 'MidiOutChannel

                Next

                'Read PIO lines
                ProjectReader.ReadLine() 'Index
                ' The line before is an unused index; then 3 active flags, 9 port directions and
                ' 24 groups of 12 line values, giving 1 + 3 + 9 + 288 = 301 lines.
                .PIOActive1 = CBool(ProjectReader.ReadLine()) 'PIOActive1
                .PIOActive2 = CBool(ProjectReader.ReadLine()) 'PIOActive2
                .PIOActive3 = CBool(ProjectReader.ReadLine()) 'PIOActive3
                .PIODirectionDevice1Port1 = ProjectReader.ReadLine() 'PIODirectionDevice1Port1
                .PIODirectionDevice1Port2 = ProjectReader.ReadLine() 'PIODirectionDevice1Port2
                .PIODirectionDevice1Port3 = ProjectReader.ReadLine() 'PIODirectionDevice1Port3
                .PIODirectionDevice2Port1 = ProjectReader.ReadLine() 'PIODirectionDevice2Port1
                .PIODirectionDevice2Port2 = ProjectReader.ReadLine() 'PIODirectionDevice2Port2
                .PIODirectionDevice2Port3 = ProjectReader.ReadLine() 'PIODirectionDevice2Port3
                .PIODirectionDevice3Port1 = ProjectReader.ReadLine() 'PIODirectionDevice3Port1
                .PIODirectionDevice3Port2 = ProjectReader.ReadLine() 'PIODirectionDevice3Port2
                .PIODirectionDevice3Port3 = ProjectReader.ReadLine() 'PIODirectionDevice3Port3

                ' Within each p the order is function, invert, interval, duration, each for
                ' devices 1 to 3; the file must follow the same interleaving.
                For p As Short = 1 To 24
                    .PIOFunctionDevice1Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice1Line
                    .PIOFunctionDevice2Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice2Line
                    .PIOFunctionDevice3Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice3Line
                    .PIOInvertDevice1Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice1Line
                    .PIOInvertDevice2Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice2Line
                    .PIOInvertDevice3Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice3Line
                    .PIOIntervalDevice1Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice1Line
                    .PIOIntervalDevice2Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice2Line
                    .PIOIntervalDevice3Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice3Line
                    .PIODurationDevice1Line(p) = ProjectReader.ReadLine() 'PIODurationDevice1Line
                    .PIODurationDevice2Line(p) = ProjectReader.ReadLine() 'PIODurationDevice2Line
                    .PIODurationDevice3Line(p) = ProjectReader.ReadLine() 'PIODurationDevice3Line

                Next

                ' Read Channel File Lists
                FileListChannel = 0
                ' Same channel file list scan as in 4.2; it sits after the PIO block, so the PIO
                ' lines must be fully consumed before "~" can be found.
                Do While (ProjectReader.EndOfStream = False)
                    FileListLine = ProjectReader.ReadLine()
                    If FileListLine = "~" Then
                        'End of File Lists
                        Exit Do
                    ElseIf Left(FileListLine, 16) = "{ChannelFileList" Then
                        FileListChannel = FileListChannel + 1
                        FileIndex = 0
                    Else
                        'File Path
                        Preset(presetIndex).ChannelFileList_FilePath(FileListChannel, FileIndex) = FileListLine
                        FileIndex = FileIndex + 1
                    End If
                Loop '--- End of File Lists.
            End With
        Next

        'Read GPIO lines
        ProjectReader.ReadLine()
        ' After the line skipped before this one, these unqualified names are outside the With
        ' block, so they set the module-level PIO settings rather than a preset's, using the same
        ' 301-line layout.
        PIOActive1 = CBool(ProjectReader.ReadLine()) 'PIOActive1
        PIOActive2 = CBool(ProjectReader.ReadLine()) 'PIOActive2
        PIOActive3 = CBool(ProjectReader.ReadLine()) 'PIOActive3
        PIODirectionDevice1Port1 = ProjectReader.ReadLine() 'PIODirectionDevice1Port1
        PIODirectionDevice1Port2 = ProjectReader.ReadLine() 'PIODirectionDevice1Port2
        PIODirectionDevice1Port3 = ProjectReader.ReadLine() 'PIODirectionDevice1Port3
        PIODirectionDevice2Port1 = ProjectReader.ReadLine() 'PIODirectionDevice2Port1
        PIODirectionDevice2Port2 = ProjectReader.ReadLine() 'PIODirectionDevice2Port2
        PIODirectionDevice2Port3 = ProjectReader.ReadLine() 'PIODirectionDevice2Port3
        PIODirectionDevice3Port1 = ProjectReader.ReadLine() 'PIODirectionDevice3Port1
        PIODirectionDevice3Port2 = ProjectReader.ReadLine() 'PIODirectionDevice3Port2
        PIODirectionDevice3Port3 = ProjectReader.ReadLine() 'PIODirectionDevice3Port3

        ' This global block is read only once, after every preset, so it is the last data in a 4.3
        ' file.
        For p As Short = 1 To 24
            PIOFunctionDevice1Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice1Line
            PIOFunctionDevice2Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice2Line
            PIOFunctionDevice3Line(p) = ProjectReader.ReadLine() 'PIOFunctionDevice3Line
            PIOInvertDevice1Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice1Line
            PIOInvertDevice2Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice2Line
            PIOInvertDevice3Line(p) = CBool(ProjectReader.ReadLine()) 'PIIOInvertDevice3Line
            PIOIntervalDevice1Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice1Line
            PIOIntervalDevice2Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice2Line
            PIOIntervalDevice3Line(p) = ProjectReader.ReadLine() 'PIOIntervalDevice3Line
            PIODurationDevice1Line(p) = ProjectReader.ReadLine() 'PIODurationDevice1Line
            PIODurationDevice2Line(p) = ProjectReader.ReadLine() 'PIODurationDevice2Line
            PIODurationDevice3Line(p) = ProjectReader.ReadLine() 'PIODurationDevice3Line

        Next

        ProjectReader.Close()
        FileStream.Close()
        FileStream.Dispose()

        Exit Sub

Error_Handler:
        ProjectReader.Close()
        FileStream.Close()
        FileStream.Dispose()
        ' Set before ReportError, so the flag is already in place when control returns to
        ' Open_Playlist.
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormat_4_3")
    End Sub

End Module
