Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.IO

Partial Module File_ReadWrite

    ''' <summary>
    ''' Reads a playlist in format 4.4, where every value sits on its own line in a fixed order. The
    ''' routine fills Preset(1) through Preset(PresetCount), then the global GPIO settings. Each
    ''' ReadLine advances the stream by one line, so adding, removing or reordering any read shifts
    ''' every value after it. On any error it sets PlaylistReadFailed and reports the routine name.
    ''' </summary>
    Public Sub ReadPlaylistFormat_4_4(ByVal FileName As String)

        ' Any exception jumps to ErrorHandler and reading stops there. This covers a missing file,
        ' a line that will not convert, or an index out of range. Presets already read before the
        ' failure keep the values they were given.
        On Error GoTo ErrorHandler

        Dim PlaylistStream As FileStream
        Dim PlaylistFile As StreamReader
        Dim Buffer As String
        Dim PresetCount As Integer
        Dim FileListChannel As Short
        Dim FileListCount As Integer

        ' FileMode.Open requires the file to exist. If it does not, the constructor throws and
        ' control goes to the handler with both reader and stream still Nothing.
        PlaylistStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        PlaylistFile = New StreamReader(PlaylistStream)

        PresetCount = 1
        FileListChannel = 0
        FileListCount = 0
        Buffer = ""

        'READ FROM FILE
        PlaylistFile.ReadLine() 'LOADED PRESETS
        ' With Option Strict Off the text line is converted to Integer implicitly, and a
        ' non-numeric line raises an error. A count of 0 skips the preset loop entirely and goes
        ' straight to the GPIO block.
        PresetCount = PlaylistFile.ReadLine 'PRESET COUNT

        Dim PresetNumber As Integer
        ' Presets are filled from index 1. Entries above PresetCount are not touched, so they keep
        ' whatever they held before this call.
        For PresetNumber = 1 To PresetCount
            PlaylistFile.ReadLine() 'PRESET
            With Preset(PresetNumber)
                .Name = PlaylistFile.ReadLine

                'SOUND
                Dim Channel As Short
                ' Every preset stores exactly 64 channel blocks, and all 64 are read whether or
                ' not a channel is in use.
                For Channel = 1 To 64
                    PlaylistFile.ReadLine() 'SOUND CHANNEL

                    .Info(Channel) = PlaylistFile.ReadLine
                    .LoadedSoundFile(Channel) = PlaylistFile.ReadLine
                    .PathlistIndex(Channel) = PlaylistFile.ReadLine
                    .SoundDeviceName(Channel) = PlaylistFile.ReadLine
                    ' This format has no surround speaker line, so the value is set to 0 without
                    ' consuming a line. That keeps the following fields aligned with the file.
                    .SurroundSpeaker(Channel) = 0
                    .CueInPoint(Channel) = PlaylistFile.ReadLine
                    .Volume(Channel) = PlaylistFile.ReadLine
                    .Pan(Channel) = PlaylistFile.ReadLine
                    .Varispeed(Channel) = PlaylistFile.ReadLine
                    .RangeStart(Channel) = PlaylistFile.ReadLine
                    .RangeEnd(Channel) = PlaylistFile.ReadLine
                    .RangeEnabled(Channel) = PlaylistFile.ReadLine
                    .FadeIn(Channel) = PlaylistFile.ReadLine
                    .FadeInCurve(Channel) = PlaylistFile.ReadLine
                    .FadeOut(Channel) = PlaylistFile.ReadLine
                    .FadeOutCurve(Channel) = PlaylistFile.ReadLine
                    .FadesEnabled(Channel) = PlaylistFile.ReadLine
                    .Restart(Channel) = PlaylistFile.ReadLine
                    .Looped(Channel) = PlaylistFile.ReadLine
                    .Pause(Channel) = PlaylistFile.ReadLine
                    .Hold(Channel) = PlaylistFile.ReadLine
                    .Jump(Channel) = PlaylistFile.ReadLine
                    .Auto(Channel) = PlaylistFile.ReadLine
                    .PlayGroup(Channel) = PlaylistFile.ReadLine
                    .StopGroup(Channel) = PlaylistFile.ReadLine
                    .MidiInNote(Channel) = PlaylistFile.ReadLine
                    .MidiInChannel(Channel) = PlaylistFile.ReadLine
                    .MidiOutNote(Channel) = PlaylistFile.ReadLine
                    .MidiOutChannel(Channel) = PlaylistFile.ReadLine
                    ' This line is read only to advance past it. Its content is discarded, but
                    ' removing the read would misalign every later field.
                    PlaylistFile.ReadLine() 'COMPATIBLE
                    .MidiInMatrix(Channel) = PlaylistFile.ReadLine
                    .MidiOutMatrix(Channel) = PlaylistFile.ReadLine
                    PlaylistFile.ReadLine() 'B-REEZ

                    Dim ListLine As Integer
                    ' Each channel carries 20 cue-list entries of six lines each: active, time,
                    ' function and three parameters. The entries are indexed 1 to 20.
                    For ListLine = 1 To 20
                        .ChannelCueList_Active(Channel, ListLine) = CBool(PlaylistFile.ReadLine)
                        .ChannelCueList_Time(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Function(Channel, ListLine) = PlaylistFile.ReadLine
                        ' A function stored as "MIDI Out" is renamed to "MIDI Note" on load. Older
                        ' files therefore come in with the current function name.
                        If .ChannelCueList_Function(Channel, ListLine) = "MIDI Out" Then
                            .ChannelCueList_Function(Channel, ListLine) = "MIDI Note"
                        End If
                        .ChannelCueList_Parameter1(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Parameter2(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Parameter3(Channel, ListLine) = PlaylistFile.ReadLine
                    Next
                Next

                'GPIO PRESET
                PlaylistFile.ReadLine()
                ' CBool accepts "True"/"False" or numeric text, where 0 gives False and anything
                ' else gives True. Any other text raises an error and ends the read.
                .PIOActive1 = CBool(PlaylistFile.ReadLine)
                .PIOActive2 = CBool(PlaylistFile.ReadLine)
                .PIOActive3 = CBool(PlaylistFile.ReadLine)
                .PIODirectionDevice1Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice1Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice1Port3 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port3 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port3 = PlaylistFile.ReadLine
                Dim LineNo As Short
                ' There are 24 lines per device for three devices. For each line number the file
                ' holds 12 values, interleaved by device: function 1-3, invert 1-3, interval 1-3,
                ' then duration 1-3.
                For LineNo = 1 To 24
                    .PIOFunctionDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOFunctionDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOFunctionDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice3Line(LineNo) = PlaylistFile.ReadLine
                Next

                ' The file-list section has variable length and ends with a "~" line or at end of
                ' stream. Each "{ChannelFileList" header moves to the next channel. For example,
                ' header, a.wav, b.wav, header, c.wav stores (1,0)=a.wav, (1,1)=b.wav and
                ' (2,0)=c.wav.
                FileListChannel = 0
                Do While PlaylistFile.EndOfStream = False
                    Buffer = PlaylistFile.ReadLine
                    ' The "~" line closes this preset's list so the next preset's block can start.
                    ' It is consumed, not stored.
                    If Buffer = "~" Then Exit Do

                    ' Only the first 16 characters are compared, so any header suffix is ignored.
                    ' VB.Left returns the whole string when it is shorter than 16, so short lines
                    ' are treated as paths.
                    If VB.Left(Buffer, 16) = "{ChannelFileList" Then
                        FileListChannel = FileListChannel + 1
                        FileListCount = 0
                    Else
                        ' Paths go to the slot counted from 0 within the current channel. A path
                        ' appearing before any header in a preset lands under channel 0.
                        Preset(PresetNumber).ChannelFileList_FilePath(FileListChannel, FileListCount) = Buffer
                        FileListCount = FileListCount + 1
                    End If
                Loop

            End With
        Next

        'IO
        PlaylistFile.ReadLine() 'GPIO PRESET
        ' The global GPIO block follows the last preset with the same field layout as the
        ' per-preset block. Unlike the preset block, the active flags are assigned without CBool
        ' and rely on implicit conversion.
        GPIO.PIOActive1 = PlaylistFile.ReadLine
        GPIO.PIOActive2 = PlaylistFile.ReadLine
        GPIO.PIOActive3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port3 = PlaylistFile.ReadLine
        Dim LineNumber As Short
        ' Same 12-values-per-line interleaving as the preset GPIO loop, here written to the shared
        ' GPIO settings.
        For LineNumber = 1 To 24
            GPIO.PIOFunctionDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOFunctionDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOFunctionDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice3Line(LineNumber) = PlaylistFile.ReadLine
        Next

        'CLOSE FILE
        PlaylistFile.Close()
        ' Closing the StreamReader already closes its underlying stream. Close and Dispose on the
        ' FileStream are repeat calls on an object that is already closed.
        PlaylistStream.Close()
        PlaylistStream.Dispose()

        Exit Sub

' Both objects are checked for Nothing because the error may have occurred before either was
' created, for example when the file could not be opened.
ErrorHandler:
        If PlaylistFile IsNot Nothing Then PlaylistFile.Close()
        If PlaylistStream IsNot Nothing Then
            PlaylistStream.Close()
            PlaylistStream.Dispose()
        End If
        ' The flag lets the caller see that the playlist did not load completely. ReportError
        ' receives the routine name to identify where it failed.
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormat_4_4")

    End Sub

    ''' <summary>
    ''' Reads format 4.5. This is the 4.4 layout plus, for each channel, an EQ block and two VST
    ''' slots placed between the skipped line and the cue list. All other sections are read in the
    ''' same order as in ReadPlaylistFormat_4_4, with the same error path setting
    ''' PlaylistReadFailed.
    ''' </summary>
    Public Sub ReadPlaylistFormat_4_5(ByVal FileName As String)

        On Error GoTo ErrorHandler

        Dim PlaylistStream As FileStream
        Dim PlaylistFile As StreamReader
        Dim Buffer As String
        Dim PresetCount As Integer
        Dim FileListChannel As Short
        Dim FileListCount As Integer

        PlaylistStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        PlaylistFile = New StreamReader(PlaylistStream)

        PresetCount = 1
        FileListChannel = 0
        FileListCount = 0
        Buffer = ""

        'READ FROM FILE
        PlaylistFile.ReadLine() 'LOADED PRESETS
        ' The preset count is converted implicitly from text. A value of 0 means no preset blocks
        ' are read before the global GPIO section.
        PresetCount = PlaylistFile.ReadLine 'PRESET COUNT

        Dim PresetNumber As Integer
        For PresetNumber = 1 To PresetCount
            PlaylistFile.ReadLine() 'PRESET
            With Preset(PresetNumber)
                .Name = PlaylistFile.ReadLine

                'SOUND
                Dim Channel As Short
                For Channel = 1 To 64
                    PlaylistFile.ReadLine() 'SOUND CHANNEL

                    .Info(Channel) = PlaylistFile.ReadLine
                    .LoadedSoundFile(Channel) = PlaylistFile.ReadLine
                    .PathlistIndex(Channel) = PlaylistFile.ReadLine
                    .SoundDeviceName(Channel) = PlaylistFile.ReadLine
                    ' No surround line exists in this format either. The value is fixed at 0
                    ' without reading, which keeps field alignment.
                    .SurroundSpeaker(Channel) = 0
                    .CueInPoint(Channel) = PlaylistFile.ReadLine
                    .Volume(Channel) = PlaylistFile.ReadLine
                    .Pan(Channel) = PlaylistFile.ReadLine
                    .Varispeed(Channel) = PlaylistFile.ReadLine
                    .RangeStart(Channel) = PlaylistFile.ReadLine
                    .RangeEnd(Channel) = PlaylistFile.ReadLine
                    .RangeEnabled(Channel) = PlaylistFile.ReadLine
                    .FadeIn(Channel) = PlaylistFile.ReadLine
                    .FadeInCurve(Channel) = PlaylistFile.ReadLine
                    .FadeOut(Channel) = PlaylistFile.ReadLine
                    .FadeOutCurve(Channel) = PlaylistFile.ReadLine
                    .FadesEnabled(Channel) = PlaylistFile.ReadLine
                    .Restart(Channel) = PlaylistFile.ReadLine
                    .Looped(Channel) = PlaylistFile.ReadLine
                    .Pause(Channel) = PlaylistFile.ReadLine
                    .Hold(Channel) = PlaylistFile.ReadLine
                    .Jump(Channel) = PlaylistFile.ReadLine
                    .Auto(Channel) = PlaylistFile.ReadLine
                    .PlayGroup(Channel) = PlaylistFile.ReadLine
                    .StopGroup(Channel) = PlaylistFile.ReadLine
                    .MidiInNote(Channel) = PlaylistFile.ReadLine
                    .MidiInChannel(Channel) = PlaylistFile.ReadLine
                    .MidiOutNote(Channel) = PlaylistFile.ReadLine
                    .MidiOutChannel(Channel) = PlaylistFile.ReadLine
                    ' A line is skipped purely to stay aligned with the file layout.
                    PlaylistFile.ReadLine() 'COMPATIBLE
                    .MidiInMatrix(Channel) = PlaylistFile.ReadLine
                    .MidiOutMatrix(Channel) = PlaylistFile.ReadLine
                    PlaylistFile.ReadLine() 'B-REEZ

                    ' Thirteen EQ lines follow: the enabled flag, then frequency, bandwidth and
                    ' gain for four bands in the order high, high-mid, low-mid and low.
                    .EQEnabled(Channel) = PlaylistFile.ReadLine
                    .EQHighFrequency(Channel) = PlaylistFile.ReadLine
                    .EQHighBandwidth(Channel) = PlaylistFile.ReadLine
                    .EQHighGain(Channel) = PlaylistFile.ReadLine
                    .EQHiMidFrequency(Channel) = PlaylistFile.ReadLine
                    .EQHiMidBandwidth(Channel) = PlaylistFile.ReadLine
                    .EQHiMidGain(Channel) = PlaylistFile.ReadLine
                    .EQLoMidFrequency(Channel) = PlaylistFile.ReadLine
                    .EQLoMidBandwidth(Channel) = PlaylistFile.ReadLine
                    .EQLoMidGain(Channel) = PlaylistFile.ReadLine
                    .EQLowFrequency(Channel) = PlaylistFile.ReadLine
                    .EQLowBandwidth(Channel) = PlaylistFile.ReadLine
                    .EQLowGain(Channel) = PlaylistFile.ReadLine
                    ' A separator line is skipped before the first VST slot.
                    PlaylistFile.ReadLine() 'VST
                    .VST1Enabled(Channel) = PlaylistFile.ReadLine
                    .VST1PathInfo(Channel) = PlaylistFile.ReadLine
                    .VST1CurrentProgram(Channel) = PlaylistFile.ReadLine
                    ' The stored parameter count decides how many further lines belong to this
                    ' slot. A count of 0 or less means no parameter lines follow, and the next
                    ' line is the second slot's separator.
                    .VST1ParameterCount(Channel) = PlaylistFile.ReadLine
                    If .VST1ParameterCount(Channel) > 0 Then
                        ' The parameter list is resized before filling. The last argument selects
                        ' slot 1 here, and slot 2 in the matching call below.
                        .Redim_VSTParameterList(Channel, .VST1ParameterCount(Channel), 1)
                        ' Parameters are indexed from 0. For example, a count of 3 reads three
                        ' lines into indices 0, 1 and 2.
                        For ParameterIndex As Integer = 0 To .VST1ParameterCount(Channel) - 1
                            .VST1ParameterList(Channel, ParameterIndex) = PlaylistFile.ReadLine
                        Next
                    End If

                    PlaylistFile.ReadLine() 'VST
                    .VST2Enabled(Channel) = PlaylistFile.ReadLine
                    .VST2PathInfo(Channel) = PlaylistFile.ReadLine
                    .VST2CurrentProgram(Channel) = PlaylistFile.ReadLine
                    ' The second slot follows exactly the same pattern as the first: enabled, path
                    ' info, current program, count, then that many parameter lines.
                    .VST2ParameterCount(Channel) = PlaylistFile.ReadLine
                    If .VST2ParameterCount(Channel) > 0 Then
                        .Redim_VSTParameterList(Channel, .VST2ParameterCount(Channel), 2)
                        For ParameterIndex As Integer = 0 To .VST2ParameterCount(Channel) - 1
                            .VST2ParameterList(Channel, ParameterIndex) = PlaylistFile.ReadLine
                        Next
                    End If

                    ' One more line is skipped before the 20 cue-list entries begin.
                    PlaylistFile.ReadLine() 'EQ
                    Dim ListLine As Integer
                    For ListLine = 1 To 20
                        .ChannelCueList_Active(Channel, ListLine) = CBool(PlaylistFile.ReadLine)
                        .ChannelCueList_Time(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Function(Channel, ListLine) = PlaylistFile.ReadLine
                        ' Renaming "MIDI Out" to "MIDI Note" matches the 4.4 reader, so both
                        ' formats load cue functions under the same name.
                        If .ChannelCueList_Function(Channel, ListLine) = "MIDI Out" Then
                            .ChannelCueList_Function(Channel, ListLine) = "MIDI Note"
                        End If
                        .ChannelCueList_Parameter1(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Parameter2(Channel, ListLine) = PlaylistFile.ReadLine
                        .ChannelCueList_Parameter3(Channel, ListLine) = PlaylistFile.ReadLine
                    Next
                Next

                'GPIO PRESET
                PlaylistFile.ReadLine()
                .PIOActive1 = CBool(PlaylistFile.ReadLine)
                .PIOActive2 = CBool(PlaylistFile.ReadLine)
                .PIOActive3 = CBool(PlaylistFile.ReadLine)
                .PIODirectionDevice1Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice1Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice1Port3 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice2Port3 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port1 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port2 = PlaylistFile.ReadLine
                .PIODirectionDevice3Port3 = PlaylistFile.ReadLine
                Dim LineNo As Short
                For LineNo = 1 To 24
                    .PIOFunctionDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOFunctionDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOFunctionDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOInvertDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIOIntervalDevice3Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice1Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice2Line(LineNo) = PlaylistFile.ReadLine
                    .PIODurationDevice3Line(LineNo) = PlaylistFile.ReadLine
                Next

                ' The channel counter restarts for each preset. The first "{ChannelFileList"
                ' header in this preset's list therefore maps to channel 1.
                FileListChannel = 0
                Do While PlaylistFile.EndOfStream = False
                    Buffer = PlaylistFile.ReadLine
                    If Buffer = "~" Then Exit Do

                    ' Header detection uses the first 16 characters. Lines shorter than that are
                    ' stored as file paths.
                    If VB.Left(Buffer, 16) = "{ChannelFileList" Then
                        FileListChannel = FileListChannel + 1
                        FileListCount = 0
                    Else
                        Preset(PresetNumber).ChannelFileList_FilePath(FileListChannel, FileListCount) = Buffer
                        FileListCount = FileListCount + 1
                    End If
                Loop

            End With
        Next

        'IO
        PlaylistFile.ReadLine() 'GPIO PRESET
        ' The global GPIO section is read after all presets in the same order as in 4.4. Implicit
        ' conversion applies to the active flags here.
        GPIO.PIOActive1 = PlaylistFile.ReadLine
        GPIO.PIOActive2 = PlaylistFile.ReadLine
        GPIO.PIOActive3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice1Port3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice2Port3 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port1 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port2 = PlaylistFile.ReadLine
        GPIO.PIODirectionDevice3Port3 = PlaylistFile.ReadLine
        Dim LineNumber As Short
        For LineNumber = 1 To 24
            GPIO.PIOFunctionDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOFunctionDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOFunctionDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOInvertDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIOIntervalDevice3Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice1Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice2Line(LineNumber) = PlaylistFile.ReadLine
            GPIO.PIODurationDevice3Line(LineNumber) = PlaylistFile.ReadLine
        Next

        'CLOSE FILE
        PlaylistFile.Close()
        ' The reader's Close already closed this stream, so these calls repeat the shutdown.
        PlaylistStream.Close()
        PlaylistStream.Dispose()

        Exit Sub

' The handler releases whichever of the reader and stream was created before the failure.
ErrorHandler:
        If PlaylistFile IsNot Nothing Then PlaylistFile.Close()
        If PlaylistStream IsNot Nothing Then
            PlaylistStream.Close()
            PlaylistStream.Dispose()
        End If
        ' The flag is set and the error is reported under this routine's name. Presets filled
        ' before the error remain as read.
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormat_4_5")

    End Sub

End Module
