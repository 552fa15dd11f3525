#Region " Imports "

Imports System
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

#End Region

Partial Module File_ReadWrite

#Region " Read Playlist "

    ' ***********************************************************************************
    ' Read play list file (up to version 4.6).
    ' ***********************************************************************************
    Public Sub ReadPlaylistFormat_4_6(FileName As String)
        ' Every value sits on its own line and is found only by position, so each ReadLine here
        ' must keep the file's order. A read added or dropped shifts every later field. Any open,
        ' read or conversion error jumps to Err_Renamed, and presets filled before the failure
        ' keep their new values.
        On Error GoTo Err_Renamed
        ' The file is opened under On Error, so a missing or locked file goes to the error handler
        ' instead of out to the caller.
        Dim FS As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim SR As StreamReader = New StreamReader(FS)
        Dim spacerline As String
        Dim NumberOfEffects As Integer = 1
        Dim Channel As Short = 0
        Dim FileIndex As Integer = 0
        Dim s As String = ""

        ' Spacer lines are read only to keep the position; their text is never used.
        spacerline = SR.ReadLine() ' Reads a spacer line from file.
        ' A count of 0 skips every preset and goes straight to the global I/O block. Presets above
        ' the count are left as they were.
        NumberOfEffects = CInt(SR.ReadLine()) ' Reads the number of effects in file.

        For Effect = 1 To NumberOfEffects
            spacerline = SR.ReadLine() ' Reads a spacer line from file.
            With Preset(Effect)
                .Name = SR.ReadLine() ' Reads a the name of the preset from the file.
                ' Every preset holds exactly 64 channel blocks, used or not.
                For ChannelCount As Short = 1 To 64
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .Info(ChannelCount) = SR.ReadLine() ' Reads comments from file.
                    .LoadedSoundFile(ChannelCount) = SR.ReadLine() ' Reads soundfile.
                    .PathlistIndex(ChannelCount) = CInt(SR.ReadLine()) ' Index to pathlist.
                    .SoundDeviceName(ChannelCount) = SR.ReadLine() ' Reads channel's soundcardname.
                    ' This format does not store the surround speaker, so it is reset without
                    ' consuming a line.
                    .SurroundSpeaker(ChannelCount) = 0 ' Resets surroundspeaker.
                    .CueInPoint(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels cue in point.
                    .Volume(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels Volume.
                    .Pan(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels Pan.
                    .Varispeed(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels Varispeed.
                    .RangeStart(ChannelCount) = CInt(SR.ReadLine()) ' Reads the range start.
                    .RangeEnd(ChannelCount) = CInt(SR.ReadLine()) ' Reads the range end.
                    .RangeEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads the range enabled.
                    .FadeIn(ChannelCount) = SR.ReadLine() ' Reads the FadeIn.
                    .FadeInCurve(ChannelCount) = SR.ReadLine() ' Reads the FadeInCurve.
                    .FadeOut(ChannelCount) = SR.ReadLine() ' Reads the FadeOut.
                    .FadeOutCurve(ChannelCount) = SR.ReadLine() ' Reads the FadeOutCurve.
                    .FadesEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads the fades enabled.
                    .Restart(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Restart flag.
                    .Looped(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Looped flag.
                    .Pause(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Pause flag.
                    .Hold(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Hold flag.
                    .Jump(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Jump flag.
                    .Auto(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Auto flag.
                    .PlayGroup(ChannelCount) = SR.ReadLine() ' Reads the playgroup.
                    .StopGroup(ChannelCount) = SR.ReadLine() ' Reads the stopgroup.
                    ' CByte raises an error for text that is not a number from 0 to 255, and that
                    ' ends the whole load through the error handler.
                    .MidiInNote(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIinnote.
                    .MidiInChannel(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIinchannel.
                    .MidiOutNote(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIoutnote.
                    .MidiOutChannel(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIoutchannel.
                    ' This format has no MIDI, MTC or GPIO enabled lines. Those per-channel flags
                    ' are not set here and keep whatever the preset already held.
                    .MTCStartTime(ChannelCount) = CInt(SR.ReadLine()) ' Reads the MTCstarttime.
                    .MTCStopTime(ChannelCount) = CInt(SR.ReadLine()) ' Reads the MTCstoptime.
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .MidiInMatrix(ChannelCount) = SR.ReadLine() ' Reads the MIDIinMatrix.
                    .MidiOutMatrix(ChannelCount) = SR.ReadLine() ' Reads the MIDIoutMatrix.
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .EQEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels enabled.
                    .EQHighFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighFrequency.
                    .EQHighBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighBandwidth.
                    .EQHighGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighGain.
                    .EQHiMidFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidFrequency.
                    .EQHiMidBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidBandwidth.
                    .EQHiMidGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidGain.
                    .EQLoMidFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidFrequency.
                    .EQLoMidBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidBandwidth.
                    .EQLoMidGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidGain.
                    .EQLowFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowFrequency.
                    .EQLowBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowBandwidth.
                    .EQLowGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowGain.
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .VST1Enabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels VST1enabled.
                    .VST1PathInfo(ChannelCount) = SR.ReadLine() ' Reads channels VST1pathinfo.
                    .VST1CurrentProgram(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST1currentprogram.
                    .VST1ParameterCount(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST1nrofparameters.
                    ' The count just read decides how many parameter lines follow. A count of 0 or
                    ' less skips both the resize and the reads, so no lines are consumed. For
                    ' example, a count of 3 resizes for 3 values and reads indices 0 to 2.
                    If (.VST1ParameterCount(ChannelCount) > 0) Then
                        ' The resize must come before the loop, which writes up to index count -
                        ' 1.
                        .Redim_VSTParameterList(ChannelCount, .VST1ParameterCount(ChannelCount), 1) ' Redimensions array before filling.
                        For ParameterNumber As Integer = 0 To .VST1ParameterCount(ChannelCount) - 1
                            .VST1ParameterList(ChannelCount, ParameterNumber) = CSng(SR.ReadLine()) ' Reads channels VST1 parameter.
                        Next
                    End If
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .VST2Enabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels VST2enabled.
                    .VST2PathInfo(ChannelCount) = SR.ReadLine() ' Reads channels VST2pathinfo.
                    .VST2CurrentProgram(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST2currentprogram.
                    .VST2ParameterCount(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST2nrofparameters.
                    If .VST2ParameterCount(ChannelCount) > 0 Then
                        .Redim_VSTParameterList(ChannelCount, .VST2ParameterCount(ChannelCount), 2) ' Redimensions array before filling.
                        For ParameterNumber As Integer = 0 To .VST2ParameterCount(ChannelCount) - 1
                            .VST2ParameterList(ChannelCount, ParameterNumber) = CSng(SR.ReadLine()) ' Reads channels VST2 parameter.
                        Next
                    End If
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    ' Each channel always stores 20 cues of six lines each, 120 lines in all,
                    ' whether a cue is active or not.
                    For Count As Integer = 1 To 20
                        .ChannelCueList_Active(ChannelCount, Count) = CBool(SR.ReadLine()) ' Reads cuelist active status.
                        .ChannelCueList_Time(ChannelCount, Count) = CInt(SR.ReadLine()) ' Reads cuelist time.
                        .ChannelCueList_Function(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist function.
                        ' A cue saved under the function name "MIDI Out" is renamed on load and
                        ' reaches the rest of the program as "MIDI Note".
                        If .ChannelCueList_Function(ChannelCount, Count) = "MIDI Out" Then
                            .ChannelCueList_Function(ChannelCount, Count) = "MIDI Note"
                        End If
                        .ChannelCueList_Parameter1(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 1.
                        .ChannelCueList_Parameter2(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 2.
                        .ChannelCueList_Parameter3(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 3.
                    Next
                Next

                ' Per-preset hardware I/O block: three active flags, nine port direction lines,
                ' then the per-line entries.
                spacerline = SR.ReadLine() ' Reads a spacer line from file.
                .PIOActive1 = CBool(SR.ReadLine())
                .PIOActive2 = CBool(SR.ReadLine())
                .PIOActive3 = CBool(SR.ReadLine())
                .PIODirectionDevice1Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice1Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice1Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                ' The 24 lines (8 × 3) are interleaved, not grouped by device. Each pass reads
                ' function, invert, interval and duration for devices 1, 2 and 3 in turn. That is
                ' 12 lines per pass and 288 in all.
                For i As Short = 1 To 8 * 3
                    .PIOFunctionDevice1Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOFunctionDevice2Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOFunctionDevice3Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOInvertDevice1Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOInvertDevice2Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOInvertDevice3Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOIntervalDevice1Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIOIntervalDevice2Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIOIntervalDevice3Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIODurationDevice1Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                    .PIODurationDevice2Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                    .PIODurationDevice3Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                Next

                ' The file list section has variable length and ends at a line holding only "~" or
                ' at end of stream. Channel restarts at 0 for each preset, so the first header
                ' selects channel 1.
                Channel = 0
                Do While SR.EndOfStream = False

                    s = SR.ReadLine()
                    If s = "~" Then
                        Exit Do
                    Else

                        ' "{ChannelFileList" is 16 characters long, so any line that begins with
                        ' it counts as a header whatever follows. Each header moves to the next
                        ' channel and restarts the file index at 0.
                        If Left(s, 16) = "{ChannelFileList" Then
                            Channel += 1
                            FileIndex = 0
                        Else
                            ' Paths are numbered from 0 within a channel in file order. A path
                            ' that comes before the first header of a preset lands in channel 0.
                            .ChannelFileList_FilePath(Channel, FileIndex) = s
                            FileIndex += 1
                        End If

                    End If
                Loop

            End With
        Next


        ' The global hardware I/O block follows all presets. It has the same layout as each
        ' preset's block but fills GPIO.
        spacerline = SR.ReadLine() ' Reads a spacer line from file.
        GPIO.PIOActive1 = CBool(SR.ReadLine())
        GPIO.PIOActive2 = CBool(SR.ReadLine())
        GPIO.PIOActive3 = CBool(SR.ReadLine())
        GPIO.PIODirectionDevice1Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice1Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice1Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        For i As Short = 1 To 8 * 3
            GPIO.PIOFunctionDevice1Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOFunctionDevice2Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOFunctionDevice3Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOInvertDevice1Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOInvertDevice2Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOInvertDevice3Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOIntervalDevice1Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIOIntervalDevice2Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIOIntervalDevice3Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIODurationDevice1Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
            GPIO.PIODurationDevice2Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
            GPIO.PIODurationDevice3Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
        Next


        SR.Close()
        FS.Close()
        FS.Dispose()
        ' Return keeps the success path from falling through into the error handler below.
        Return
Err_Renamed:
        ' SR and FS are still Nothing when opening the file itself failed, hence the checks before
        ' closing.
        If SR IsNot Nothing Then SR.Close()
        If FS IsNot Nothing Then
            FS.Close()
            FS.Dispose()
        End If
        PlaylistReadFailed = True
        ' The routine name passed here tells the two format readers apart in the report.
        ReportError("ReadPlaylistFormat_4_6")
    End Sub

    ' ***********************************************************************************
    ' Read play list file (version 4.7 and later).
    ' ***********************************************************************************
    Public Sub ReadPlaylistFormat_4_7(FileName As String)
        ' Same positional layout as the 4.6 reader, but each channel has three extra lines: MIDI
        ' enabled after the MIDI out channel, then MTC enabled and GPIO enabled after the MTC stop
        ' time. A 4.6 file read here falls out of step from the first channel onward. Any error
        ' jumps to Err_Renamed, and presets already filled keep their new values.
        On Error GoTo Err_Renamed
        Dim FS As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim SR As StreamReader = New StreamReader(FS)
        Dim spacerline As String
        Dim NumberOfEffects As Integer = 1
        Dim Channel As Short = 0
        Dim FileIndex As Integer = 0
        Dim s As String = ""

        ' Spacer lines are read only to keep the position.
        spacerline = SR.ReadLine() ' Reads a spacer line from file.
        NumberOfEffects = CInt(SR.ReadLine()) ' Reads the number of effects in file.

        For Effect = 1 To NumberOfEffects
            spacerline = SR.ReadLine() ' Reads a spacer line from file.
            With Preset(Effect)
                .Name = SR.ReadLine() ' Reads a the name of the preset from the file.
                For ChannelCount As Short = 1 To 64
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .Info(ChannelCount) = SR.ReadLine() ' Reads comments from file.
                    .LoadedSoundFile(ChannelCount) = SR.ReadLine() ' Reads soundfile.
                    .PathlistIndex(ChannelCount) = CInt(SR.ReadLine()) ' Index to pathlist.
                    .SoundDeviceName(ChannelCount) = SR.ReadLine() ' Reads channel's soundcardname.
                    ' This format does not store the surround speaker either, so it is reset
                    ' without consuming a line.
                    .SurroundSpeaker(ChannelCount) = 0 ' Resets surroundspeaker.
                    .CueInPoint(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels cue in point.
                    .Volume(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels Volume.
                    .Pan(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels Pan.
                    .Varispeed(ChannelCount) = CInt(SR.ReadLine()) ' Reads channels Varispeed.
                    .RangeStart(ChannelCount) = CInt(SR.ReadLine()) ' Reads the range start.
                    .RangeEnd(ChannelCount) = CInt(SR.ReadLine()) ' Reads the range end.
                    .RangeEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads the range enabled.
                    .FadeIn(ChannelCount) = SR.ReadLine() ' Reads the FadeIn.
                    .FadeInCurve(ChannelCount) = SR.ReadLine() ' Reads the FadeInCurve.
                    .FadeOut(ChannelCount) = SR.ReadLine() ' Reads the FadeOut.
                    .FadeOutCurve(ChannelCount) = SR.ReadLine() ' Reads the FadeOutCurve.
                    .FadesEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads the fades enabled.
                    .Restart(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Restart flag.
                    .Looped(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Looped flag.
                    .Pause(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Pause flag.
                    .Hold(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Hold flag.
                    .Jump(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Jump flag.
                    .Auto(ChannelCount) = CBool(SR.ReadLine()) ' Reads the Auto flag.
                    .PlayGroup(ChannelCount) = SR.ReadLine() ' Reads the playgroup.
                    .StopGroup(ChannelCount) = SR.ReadLine() ' Reads the stopgroup.
                    ' CByte raises an error outside 0 to 255, and that ends the whole load.
                    .MidiInNote(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIinnote.
                    .MidiInChannel(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIinchannel.
                    .MidiOutNote(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIoutnote.
                    .MidiOutChannel(ChannelCount) = CByte(SR.ReadLine()) ' Reads the MIDIoutchannel.
                    ' Present only in this format; it sits between the MIDI out channel and the
                    ' MTC start time.
                    .MidiEnabled(ChannelCount) = CBool(SR.ReadLine())
                    .MTCStartTime(ChannelCount) = CInt(SR.ReadLine()) ' Reads the MTCstarttime.
                    .MTCStopTime(ChannelCount) = CInt(SR.ReadLine()) ' Reads the MTCstoptime.
                    ' MTC and GPIO enabled follow the MTC stop time in this format; the 4.6 reader
                    ' has no such lines.
                    .MTCEnabled(ChannelCount) = CBool(SR.ReadLine())
                    .GPIOEnabled(ChannelCount) = CBool(SR.ReadLine())
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .MidiInMatrix(ChannelCount) = SR.ReadLine() ' Reads the MIDIinMatrix.
                    .MidiOutMatrix(ChannelCount) = SR.ReadLine() ' Reads the MIDIoutMatrix.
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .EQEnabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels enabled.
                    .EQHighFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighFrequency.
                    .EQHighBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighBandwidth.
                    .EQHighGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HighGain.
                    .EQHiMidFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidFrequency.
                    .EQHiMidBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidBandwidth.
                    .EQHiMidGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels HiMidGain.
                    .EQLoMidFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidFrequency.
                    .EQLoMidBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidBandwidth.
                    .EQLoMidGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LoMidGain.
                    .EQLowFrequency(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowFrequency.
                    .EQLowBandwidth(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowBandwidth.
                    .EQLowGain(ChannelCount) = CSng(SR.ReadLine()) ' Reads channels LowGain.
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .VST1Enabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels VST1enabled.
                    .VST1PathInfo(ChannelCount) = SR.ReadLine() ' Reads channels VST1pathinfo.
                    .VST1CurrentProgram(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST1currentprogram.
                    .VST1ParameterCount(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST1nrofparameters.
                    ' A count of 0 or less skips the resize and the parameter reads, so no lines
                    ' are consumed. A count of 3 reads indices 0 to 2.
                    If (.VST1ParameterCount(ChannelCount) > 0) Then
                        .Redim_VSTParameterList(ChannelCount, .VST1ParameterCount(ChannelCount), 1) ' Redimensions array before filling.
                        For ParameterNumber As Integer = 0 To .VST1ParameterCount(ChannelCount) - 1
                            .VST1ParameterList(ChannelCount, ParameterNumber) = CSng(SR.ReadLine()) ' Reads channels VST1 parameter.
                        Next
                    End If
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    .VST2Enabled(ChannelCount) = CBool(SR.ReadLine()) ' Reads channels VST2enabled.
                    .VST2PathInfo(ChannelCount) = SR.ReadLine() ' Reads channels VST2pathinfo.
                    .VST2CurrentProgram(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST2currentprogram.
                    .VST2ParameterCount(ChannelCount) = CShort(SR.ReadLine()) ' Reads channels VST2nrofparameters.
                    If .VST2ParameterCount(ChannelCount) > 0 Then
                        .Redim_VSTParameterList(ChannelCount, .VST2ParameterCount(ChannelCount), 2) ' Redimensions array before filling.
                        For ParameterNumber As Integer = 0 To .VST2ParameterCount(ChannelCount) - 1
                            .VST2ParameterList(ChannelCount, ParameterNumber) = CSng(SR.ReadLine()) ' Reads channels VST2 parameter.
                        Next
                    End If
                    spacerline = SR.ReadLine() ' Reads a spacer line from file.
                    ' 20 cues of six lines each per channel, always.
                    For Count As Integer = 1 To 20
                        .ChannelCueList_Active(ChannelCount, Count) = CBool(SR.ReadLine()) ' Reads cuelist active status.
                        .ChannelCueList_Time(ChannelCount, Count) = CInt(SR.ReadLine()) ' Reads cuelist time.
                        .ChannelCueList_Function(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist function.
                        ' Cues saved as "MIDI Out" are loaded under the name "MIDI Note".
                        If .ChannelCueList_Function(ChannelCount, Count) = "MIDI Out" Then
                            .ChannelCueList_Function(ChannelCount, Count) = "MIDI Note"
                        End If
                        .ChannelCueList_Parameter1(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 1.
                        .ChannelCueList_Parameter2(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 2.
                        .ChannelCueList_Parameter3(ChannelCount, Count) = SR.ReadLine() ' Reads cuelist parameter 3.
                    Next
                Next

                ' Per-preset hardware I/O block, laid out exactly as in the 4.6 reader.
                spacerline = SR.ReadLine() ' Reads a spacer line from file.
                .PIOActive1 = CBool(SR.ReadLine())
                .PIOActive2 = CBool(SR.ReadLine())
                .PIOActive3 = CBool(SR.ReadLine())
                .PIODirectionDevice1Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice1Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice1Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice2Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
                .PIODirectionDevice3Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
                ' The per-line entries are interleaved by device, 12 lines per pass and 288 in
                ' all.
                For i As Short = 1 To 8 * 3
                    .PIOFunctionDevice1Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOFunctionDevice2Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOFunctionDevice3Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
                    .PIOInvertDevice1Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOInvertDevice2Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOInvertDevice3Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
                    .PIOIntervalDevice1Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIOIntervalDevice2Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIOIntervalDevice3Line(i) = SR.ReadLine() ' Reads interval between pulses.
                    .PIODurationDevice1Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                    .PIODurationDevice2Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                    .PIODurationDevice3Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
                Next


                ' The variable-length file list ends at a "~" line or at end of stream. Channel
                ' restarts at 0 for each preset.
                Channel = 0
                Do While SR.EndOfStream = False

                    s = SR.ReadLine()
                    If s = "~" Then
                        Exit Do
                    Else

                        ' Any line beginning with the 16-character "{ChannelFileList" is a header.
                        ' It moves to the next channel and restarts the file index at 0.
                        If Left(s, 16) = "{ChannelFileList" Then
                            Channel += 1
                            FileIndex = 0
                        Else
                            ' A path that comes before the first header of a preset lands in
                            ' channel 0.
                            .ChannelFileList_FilePath(Channel, FileIndex) = s
                            FileIndex += 1
                        End If

                    End If
                Loop

            End With
        Next


        ' Global hardware I/O block after all presets, same layout as the per-preset block.
        spacerline = SR.ReadLine() ' Reads a spacer line from file.
        GPIO.PIOActive1 = CBool(SR.ReadLine())
        GPIO.PIOActive2 = CBool(SR.ReadLine())
        GPIO.PIOActive3 = CBool(SR.ReadLine())
        GPIO.PIODirectionDevice1Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice1Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice1Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice2Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port1 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port2 = SR.ReadLine() ' Reads which channel belongs to which key.
        GPIO.PIODirectionDevice3Port3 = SR.ReadLine() ' Reads which channel belongs to which key.
        For i As Short = 1 To 8 * 3
            GPIO.PIOFunctionDevice1Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOFunctionDevice2Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOFunctionDevice3Line(i) = SR.ReadLine() ' Reads which function belongs to which line.
            GPIO.PIOInvertDevice1Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOInvertDevice2Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOInvertDevice3Line(i) = CBool(SR.ReadLine()) ' Reads invert flag for key.
            GPIO.PIOIntervalDevice1Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIOIntervalDevice2Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIOIntervalDevice3Line(i) = SR.ReadLine() ' Reads interval between pulses.
            GPIO.PIODurationDevice1Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
            GPIO.PIODurationDevice2Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
            GPIO.PIODurationDevice3Line(i) = SR.ReadLine() ' Reads milliseconds between pulses.
        Next


        SR.Close()
        FS.Close()
        FS.Dispose()
        ' Return keeps the success path out of the error handler.
        Return
Err_Renamed:
        ' SR and FS are still Nothing when opening the file failed.
        If SR IsNot Nothing Then SR.Close()
        If FS IsNot Nothing Then
            FS.Close()
            FS.Dispose()
        End If
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormat_4_7")
    End Sub

#End Region


End Module
