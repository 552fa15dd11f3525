' Reads the line-oriented playlist text formats 4.8 and 5.0 into the shared Presets.Preset array
' and the PIO fields. Values come one per line in a fixed order, so each ReadLine call must match
' the writer's layout exactly. Each reader skips a header line and reads the preset count. For
' every preset it then walks 64 channel blocks, a per-preset PIO block and a channel file list
' ended by "~", and it finishes with one global PIO block. The two readers differ only in that 5.0
' stores one more line per cue-list entry. Option Strict Off lets the String from ReadLine convert
' implicitly into typed targets, and a line that cannot convert raises a runtime error that the On
' Error handler catches.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module File_ReadWrite

    ''' <summary>
    ''' Loads a 4.8 playlist. Nothing here checks the file's version, so a file with another layout
    ''' makes the fields shift silently until a conversion fails or the stream runs out. On any
    ''' error the handler closes the streams, sets PlaylistReadFailed and calls ReportError.
    ''' </summary>
    Public Sub ReadPlaylistFormat_4_8(ByVal FileName As String)

        'Var
        Dim Fs As FileStream
        Dim Sr As StreamReader
        Dim StrLine As String
        ' The count read from the file overwrites this before it is used, so the initial 1 has no
        ' effect.
        Dim PresetCount As Integer = 1
        ' Position of the next path within the current channel file list; each caption line resets
        ' it to 0.
        Dim ChannelSubFileCount As Integer = 0
        ' Counts the caption lines seen in a preset's file list section, so the first caption
        ' selects list 1 and paths before any caption land in list 0.
        Dim ChannelM3UIndex As Short = 0

        ' Compared with the first 16 characters of each file list line, which is exactly this
        ' string's length, so any text after it on a caption line is ignored.
        Const M3UCaption As String = "{ChannelFileList"
        ' Used as the number of channel blocks stored per preset.
        Const NumOfPrestChannelM3ULists As Integer = 64

        'Code
        On Error GoTo Error_Handler

        ' FileMode.Open needs an existing file. Otherwise Error_Handler runs while Sr is still
        ' Nothing.
        Fs = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        ' With no encoding given, StreamReader decodes the file as UTF-8 unless a byte order mark
        ' says otherwise.
        Sr = New StreamReader(Fs)

        StrLine = ""

        ' The first line is a header that is read and discarded; its content is not checked.
        Sr.ReadLine()
        ' The second line is the preset count, converted implicitly from String to Integer; a
        ' non-numeric line jumps to Error_Handler.
        PresetCount = Sr.ReadLine

        ' The bounds are evaluated once and presets are filled from index 1. With a count of 0 the
        ' loop is skipped, and the next lines read are the global PIO block at the end.
        For SupportPresetIndex As Integer = 1 To PresetCount

            'Preset#
            Sr.ReadLine()

            'Preset Name
            Presets.Preset(SupportPresetIndex).Name = Sr.ReadLine()

            'Channel Info
            For SupportChannel As Short = 1 To NumOfPrestChannelM3ULists
                ' Each channel block starts with a marker line that is skipped. Without plug-in
                ' parameters a channel block spans 184 lines: marker 1, settings 35, MIDI 3, EQ
                ' 14, each plug-in 5, cues 121.
                Sr.ReadLine()
                StrLine = Sr.ReadLine
                ' Info is stored on one line with "|" in place of line breaks. For example, "Scene
                ' 1|Door slam" becomes two lines joined by CR LF.
                Presets.Preset(SupportPresetIndex).Info(SupportChannel) = StrLine.Replace("|", vbCrLf)
                ' The next 33 lines map one to one onto channel settings in this fixed order.
                ' Inserting or reordering a line here shifts every later field of the file.
                Presets.Preset(SupportPresetIndex).LoadedSoundFile(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).PathlistIndex(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).SoundDeviceName(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).SurroundSpeaker(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).CueInPoint(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Volume(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Pan(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Varispeed(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeStart(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeEnd(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeIn(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeInCurve(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeOut(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeOutCurve(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadesEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Restart(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Looped(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Pause(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Hold(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Jump(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Auto(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).PlayGroup(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).StopGroup(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInNote(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInChannel(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutNote(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutChannel(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCStartTime(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCStopTime(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).GPIOEnabled(SupportChannel) = Sr.ReadLine()

                ' A section marker is skipped before the two MIDI matrix lines.
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInMatrix(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutMatrix(SupportChannel) = Sr.ReadLine()

                ' A marker is skipped, then 13 EQ lines follow: the enable flag, then frequency,
                ' bandwidth and gain for each of four bands.
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowGain(SupportChannel) = Sr.ReadLine()

                'VST1 -----------------------------------------------------------------------------------------------------
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST1Enabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST1PathInfo(SupportChannel) = Sr.ReadLine()

                Presets.Preset(SupportPresetIndex).VST1CurrentProgram(SupportChannel) = Sr.ReadLine()
                ' This count decides both whether parameter lines follow and how many; the file
                ' holds exactly this many lines after it.
                Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel) = Sr.ReadLine()
                'Redim array number of parameters
                If Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel) > 0 Then
                    ' The list is sized with the channel, the count and 1 before the loop writes
                    ' entries at indexes 0 to count-1.
                    Presets.Preset(SupportPresetIndex).Redim_VSTParameterList(SupportChannel, Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel), 1)
                    ' Example: a count of 3 reads three lines into indexes 0, 1 and 2. A count of
                    ' 0 or less reads no parameter lines, so the VST2 marker comes next.
                    For z As Integer = 0 To (Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel)) - 1
                        Presets.Preset(SupportPresetIndex).VST1ParameterList(SupportChannel, z) = Sr.ReadLine()
                    Next z
                End If
                'VST2 -----------------------------------------------------------------------------------------------------
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2Enabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2PathInfo(SupportChannel) = Sr.ReadLine()

                Presets.Preset(SupportPresetIndex).VST2CurrentProgram(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel) = Sr.ReadLine()
                'Redim array number of parameters
                If Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel) > 0 Then
                    ' Same pattern as the first plug-in, with 2 as the third argument.
                    Presets.Preset(SupportPresetIndex).Redim_VSTParameterList(SupportChannel, Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel), 2)
                    For z As Integer = 0 To (Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel)) - 1
                        Presets.Preset(SupportPresetIndex).VST2ParameterList(SupportChannel, z) = Sr.ReadLine()
                    Next z
                End If


                ' A marker, then 20 cue entries of 6 lines each, which makes 120 lines per
                ' channel.
                Sr.ReadLine()
                For SupportCueList As Integer = 1 To 20
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Active(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Time(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = Sr.ReadLine()
                    ' A stored "MIDI Out" function name is replaced with "MIDI Note" as it is
                    ' read; other names are kept as they are.
                    If Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = "MIDI Out" Then
                        Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = "MIDI Note"
                    End If

                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter1(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter2(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter3(SupportChannel, SupportCueList) = Sr.ReadLine()
                Next
            Next

            'PIO
            Sr.ReadLine()
            ' Per-preset PIO block: a marker, 3 active flags, then 9 direction values for three
            ' devices by three ports.
            Presets.Preset(SupportPresetIndex).PIOActive1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIOActive2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIOActive3 = Sr.ReadLine


            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port3 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port3 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port3 = Sr.ReadLine

            ' 24 passes, each reading function, invert, interval and duration for all three
            ' devices interleaved. That is 12 lines per pass and 288 in total.
            For SupportChannel As Short = 1 To 24

                Presets.Preset(SupportPresetIndex).PIOFunctionDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOFunctionDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOFunctionDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIOInvertDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOInvertDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOInvertDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIOIntervalDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOIntervalDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOIntervalDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIODurationDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIODurationDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIODurationDevice3Line(SupportChannel) = Sr.ReadLine
            Next SupportChannel


            'New Playlist
            'M3U Playlist
            ChannelM3UIndex = 0
            ' The channel list index restarts at 0 for each preset. The list runs until "~" or the
            ' end of the file; past the end, ReadLine returns Nothing for every remaining read.
            While Not Sr.EndOfStream
                StrLine = Sr.ReadLine()
                'Detect End
                If StrLine = "~" Then
                    Exit While
                End If

                'Detect M3U Captions
                If Left(StrLine, 16) = M3UCaption Then
                    ' Example: caption, "a.wav", "b.wav", caption, "c.wav", "~" stores a.wav at
                    ' (1,0), b.wav at (1,1) and c.wav at (2,0).
                    ChannelM3UIndex = ChannelM3UIndex + 1
                    ChannelSubFileCount = 0
                Else
                    'Read M3U List
                    Presets.Preset(SupportPresetIndex).ChannelFileList_FilePath(ChannelM3UIndex, ChannelSubFileCount) = StrLine

                    ChannelSubFileCount = ChannelSubFileCount + 1
                End If
            End While


        Next SupportPresetIndex


        ' After all presets comes one global PIO block with the same layout as the per-preset one,
        ' written to the unqualified PIO fields rather than to a preset.
        Sr.ReadLine()
        PIOActive1 = Sr.ReadLine
        PIOActive2 = Sr.ReadLine
        PIOActive3 = Sr.ReadLine
        PIODirectionDevice1Port1 = Sr.ReadLine
        PIODirectionDevice1Port2 = Sr.ReadLine
        PIODirectionDevice1Port3 = Sr.ReadLine
        PIODirectionDevice2Port1 = Sr.ReadLine
        PIODirectionDevice2Port2 = Sr.ReadLine
        PIODirectionDevice2Port3 = Sr.ReadLine
        PIODirectionDevice3Port1 = Sr.ReadLine
        PIODirectionDevice3Port2 = Sr.ReadLine
        PIODirectionDevice3Port3 = Sr.ReadLine

        ' Same 24-pass, 12-line interleaving as the per-preset block.
        For SupportChannel As Short = 1 To 24
            PIOFunctionDevice1Line(SupportChannel) = Sr.ReadLine
            PIOFunctionDevice2Line(SupportChannel) = Sr.ReadLine
            PIOFunctionDevice3Line(SupportChannel) = Sr.ReadLine

            PIOInvertDevice1Line(SupportChannel) = Sr.ReadLine
            PIOInvertDevice2Line(SupportChannel) = Sr.ReadLine
            PIOInvertDevice3Line(SupportChannel) = Sr.ReadLine

            PIOIntervalDevice1Line(SupportChannel) = Sr.ReadLine
            PIOIntervalDevice2Line(SupportChannel) = Sr.ReadLine
            PIOIntervalDevice3Line(SupportChannel) = Sr.ReadLine

            PIODurationDevice1Line(SupportChannel) = Sr.ReadLine
            PIODurationDevice2Line(SupportChannel) = Sr.ReadLine
            PIODurationDevice3Line(SupportChannel) = Sr.ReadLine
        Next SupportChannel

        ' Closing the reader also closes the underlying FileStream, so Fs.Close and Dispose then
        ' have nothing left to release.
        Sr.Close()
        Fs.Close()
        Fs.Dispose()

        ' Exit Sub keeps the success path from falling into Error_Handler.
        Exit Sub

Error_Handler:
        ' Each stream is checked for Nothing because the error may come from either constructor or
        ' from any later read.
        If Sr IsNot Nothing Then Sr.Close()
        If Fs IsNot Nothing Then
            Fs.Close()
            Fs.Dispose()
        End If
        ' The Sub returns no value, so this flag is the caller's sign of failure; neither reader
        ' sets it back to False.
        PlaylistReadFailed = True
        ' ReportError receives this method's name as a label for the failure.
        ReportError("ReadPlaylistFormat_4_8")

    End Sub

    ''' <summary>
    ''' Loads a 5.0 playlist. The layout is the same as in ReadPlaylistFormat_4_8, except that each
    ''' cue entry carries a seventh line for ChannelCueList_AutoCue. Reading a 4.8 file here shifts
    ''' the alignment by one more line for each cue entry read.
    ''' </summary>
    Public Sub ReadPlaylistFormat_5_0(ByVal FileName As String)

        'Var
        Dim Fs As FileStream
        Dim Sr As StreamReader
        Dim StrLine As String
        Dim PresetCount As Integer = 1
        Dim ChannelSubFileCount As Integer = 0
        Dim ChannelM3UIndex As Short = 0

        Const M3UCaption As String = "{ChannelFileList"
        Const NumOfPrestChannelM3ULists As Integer = 64

        'Code
        On Error GoTo Error_Handler

        Fs = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Sr = New StreamReader(Fs)

        StrLine = ""

        Sr.ReadLine()
        ' The count sets how many preset blocks follow. Preset indexes above it keep whatever they
        ' held before the call, since nothing here clears them.
        PresetCount = Sr.ReadLine

        For SupportPresetIndex As Integer = 1 To PresetCount

            'Preset#
            Sr.ReadLine()

            'Preset Name
            Presets.Preset(SupportPresetIndex).Name = Sr.ReadLine()

            'Channel Info
            For SupportChannel As Short = 1 To NumOfPrestChannelM3ULists
                ' In 5.0, a channel block without plug-in parameters spans 204 lines. That is 20
                ' more than in 4.8, because each of the 20 cue entries gains one line.
                Sr.ReadLine()
                StrLine = Sr.ReadLine
                ' Every "|" in the line becomes CR LF; the format has no escape for a literal
                ' pipe.
                Presets.Preset(SupportPresetIndex).Info(SupportChannel) = StrLine.Replace("|", vbCrLf)
                Presets.Preset(SupportPresetIndex).LoadedSoundFile(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).PathlistIndex(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).SoundDeviceName(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).SurroundSpeaker(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).CueInPoint(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Volume(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Pan(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Varispeed(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeStart(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeEnd(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).RangeEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeIn(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeInCurve(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeOut(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadeOutCurve(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).FadesEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Restart(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Looped(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Pause(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Hold(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Jump(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).Auto(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).PlayGroup(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).StopGroup(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInNote(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInChannel(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutNote(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutChannel(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCStartTime(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCStopTime(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MTCEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).GPIOEnabled(SupportChannel) = Sr.ReadLine()

                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiInMatrix(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).MidiOutMatrix(SupportChannel) = Sr.ReadLine()

                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQEnabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHighGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQHiMidGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLoMidGain(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowFrequency(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowBandwidth(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).EQLowGain(SupportChannel) = Sr.ReadLine()

                'VST1 -----------------------------------------------------------------------------------------------------
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST1Enabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST1PathInfo(SupportChannel) = Sr.ReadLine()

                Presets.Preset(SupportPresetIndex).VST1CurrentProgram(SupportChannel) = Sr.ReadLine()
                ' The count read here fixes how many of the next lines belong to this plug-in; a
                ' wrong count misaligns every field after it.
                Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel) = Sr.ReadLine()
                'Redim array number of parameters
                If Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel) > 0 Then
                    Presets.Preset(SupportPresetIndex).Redim_VSTParameterList(SupportChannel, Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel), 1)
                    For z As Integer = 0 To (Presets.Preset(SupportPresetIndex).VST1ParameterCount(SupportChannel)) - 1
                        Presets.Preset(SupportPresetIndex).VST1ParameterList(SupportChannel, z) = Sr.ReadLine()
                    Next z
                End If
                'VST2 -----------------------------------------------------------------------------------------------------
                Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2Enabled(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2PathInfo(SupportChannel) = Sr.ReadLine()

                Presets.Preset(SupportPresetIndex).VST2CurrentProgram(SupportChannel) = Sr.ReadLine()
                Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel) = Sr.ReadLine()
                'Redim array number of parameters
                If Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel) > 0 Then
                    Presets.Preset(SupportPresetIndex).Redim_VSTParameterList(SupportChannel, Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel), 2)
                    For z As Integer = 0 To (Presets.Preset(SupportPresetIndex).VST2ParameterCount(SupportChannel)) - 1
                        Presets.Preset(SupportPresetIndex).VST2ParameterList(SupportChannel, z) = Sr.ReadLine()
                    Next z
                End If


                ' A marker, then 20 cue entries of 7 lines each, which makes 140 lines per
                ' channel.
                Sr.ReadLine()
                For SupportCueList As Integer = 1 To 20
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Active(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Time(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = Sr.ReadLine()
                    ' Same renaming of "MIDI Out" to "MIDI Note" as in the 4.8 reader.
                    If Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = "MIDI Out" Then
                        Presets.Preset(SupportPresetIndex).ChannelCueList_Function(SupportChannel, SupportCueList) = "MIDI Note"
                    End If

                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter1(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter2(SupportChannel, SupportCueList) = Sr.ReadLine()
                    Presets.Preset(SupportPresetIndex).ChannelCueList_Parameter3(SupportChannel, SupportCueList) = Sr.ReadLine()
                    ' The only field this format adds; it is read last in each entry, after the
                    ' three parameters.
                    Presets.Preset(SupportPresetIndex).ChannelCueList_AutoCue(SupportChannel, SupportCueList) = Sr.ReadLine()
                Next
            Next

            'PIO
            Sr.ReadLine()
            ' The PIO block is 1 marker, 3 active flags, 9 direction values and 288 line values,
            ' 301 lines per preset.
            Presets.Preset(SupportPresetIndex).PIOActive1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIOActive2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIOActive3 = Sr.ReadLine


            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice1Port3 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice2Port3 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port1 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port2 = Sr.ReadLine
            Presets.Preset(SupportPresetIndex).PIODirectionDevice3Port3 = Sr.ReadLine

            For SupportChannel As Short = 1 To 24

                Presets.Preset(SupportPresetIndex).PIOFunctionDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOFunctionDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOFunctionDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIOInvertDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOInvertDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOInvertDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIOIntervalDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOIntervalDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIOIntervalDevice3Line(SupportChannel) = Sr.ReadLine

                Presets.Preset(SupportPresetIndex).PIODurationDevice1Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIODurationDevice2Line(SupportChannel) = Sr.ReadLine
                Presets.Preset(SupportPresetIndex).PIODurationDevice3Line(SupportChannel) = Sr.ReadLine
            Next SupportChannel


            'New Playlist
            'M3U Playlist
            ChannelM3UIndex = 0
            ' Lines up to "~" belong to this preset's file lists. Because the caption counter
            ' starts again at 0, lists are numbered from 1 within every preset.
            While Not Sr.EndOfStream
                StrLine = Sr.ReadLine()
                'Detect End
                If StrLine = "~" Then
                    Exit While
                End If

                'Detect M3U Captions
                If Left(StrLine, 16) = M3UCaption Then
                    ChannelM3UIndex = ChannelM3UIndex + 1
                    ChannelSubFileCount = 0
                Else
                    'Read M3U List
                    Presets.Preset(SupportPresetIndex).ChannelFileList_FilePath(ChannelM3UIndex, ChannelSubFileCount) = StrLine

                    ChannelSubFileCount = ChannelSubFileCount + 1
                End If
            End While


        Next SupportPresetIndex


        ' The global PIO block is read once after the last preset and is also 301 lines long.
        Sr.ReadLine()
        PIOActive1 = Sr.ReadLine
        PIOActive2 = Sr.ReadLine
        PIOActive3 = Sr.ReadLine
        PIODirectionDevice1Port1 = Sr.ReadLine
        PIODirectionDevice1Port2 = Sr.ReadLine
        PIODirectionDevice1Port3 = Sr.ReadLine
        PIODirectionDevice2Port1 = Sr.ReadLine
        PIODirectionDevice2Port2 = Sr.ReadLine
        PIODirectionDevice2Port3 = Sr.ReadLine
        PIODirectionDevice3Port1 = Sr.ReadLine
        PIODirectionDevice3Port2 = Sr.ReadLine
        PIODirectionDevice3Port3 = Sr.ReadLine

        ' Same interleaved order as the per-preset lines: function, invert, interval, then
        ' duration, each for devices 1 to 3.
        For SupportChannel As Short = 1 To 24
            PIOFunctionDevice1Line(SupportChannel) = Sr.ReadLine
            PIOFunctionDevice2Line(SupportChannel) = Sr.ReadLine
            PIOFunctionDevice3Line(SupportChannel) = Sr.ReadLine

            PIOInvertDevice1Line(SupportChannel) = Sr.ReadLine
            PIOInvertDevice2Line(SupportChannel) = Sr.ReadLine
            PIOInvertDevice3Line(SupportChannel) = Sr.ReadLine

            PIOIntervalDevice1Line(SupportChannel) = Sr.ReadLine
            PIOIntervalDevice2Line(SupportChannel) = Sr.ReadLine
            PIOIntervalDevice3Line(SupportChannel) = Sr.ReadLine

            PIODurationDevice1Line(SupportChannel) = Sr.ReadLine
            PIODurationDevice2Line(SupportChannel) = Sr.ReadLine
            PIODurationDevice3Line(SupportChannel) = Sr.ReadLine
        Next SupportChannel

        Sr.Close()
        Fs.Close()
        Fs.Dispose()

        ' Without this exit the success path would run into Error_Handler and report a failure.
        Exit Sub

Error_Handler:
        ' Presets read before the error keep their new values, and Sr is Nothing if opening the
        ' file failed.
        If Sr IsNot Nothing Then Sr.Close()
        If Fs IsNot Nothing Then
            Fs.Close()
            Fs.Dispose()
        End If
        ' Presets already read keep their new values even though the flag marks the whole load as
        ' failed.
        PlaylistReadFailed = True
        ' Control then leaves the Sub, and the On Error setting ends with it.
        ReportError("ReadPlaylistFormat_5_0")

    End Sub

    Public Sub AppendChannelFileList(ByVal filename As String)

    End Sub

End Module
