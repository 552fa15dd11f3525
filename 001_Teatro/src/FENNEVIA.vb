' Wraps one audio engine object, MainForm.ADJS, in module-level routines addressed by channel
' number: loading, playing, pausing, seeking, looping, fading, volume and pan, surround routing,
' silence-based cue-in detection, named cue points and a four-band equalizer. Most wrappers store
' the engine's result code in the shared ADJS_ErrorCode and hand it to ADJS_ReportAudioErrors,
' which writes to SystemMessages according to two menu toggles. Per-channel settings come from
' Preset_TempBuffer, and detected cue-in points are written back to it, to the grid, to
' T3_Interface and to the audio editor. The engine's ScaleUnits property is shared state, so many
' position routines set it to milliseconds before calling the engine. Query routines check
' ADJS_SoundIsLoaded first and return zero or a zeroed time string when no sound is loaded.
Imports System.Math

Module FENNEVIA

    '############################
    ' Declaration of Constants
    '############################

    Public ADJS_AudioChannels As Short = 64
    Public ADJS_AudioEnabled As Boolean = False

    '#################################################
    ' Section AudioDjStudio ADJS
    ' device dependent Default Options
    ' and Error- and Message variables 
    '#################################################

    Public ADJS_ErrorCode As Integer
    ''' <summary>
    ''' Compared against the strings "WDM", "WASAPI" and "ASIO" to pick the buffer or latency source
    ''' when stopping, and to pick the device-index lookup for surround settings.
    ''' </summary>
    Public ADJS_AudioEngine As String
    ''' <summary>
    ''' Applied unchanged to every channel in the range passed to ADJS_Set_Samplerate.
    ''' </summary>
    Public ADJS_SampleRate As Integer

    '#################################################
    ' Section AudioDjStudio ADJS
    ' General Settings for Volume Designer Application
    '#################################################

    Public ADJS_VU_LeftChannel(64) As Short
    Public ADJS_VU_RightChannel(64) As Short
    Public ADJS_VU_Handles_UpperLimit As Short

    ''' <summary>
    ''' Set to True by ADJS_Set_FadeIn and ADJS_Set_FadeOut when a slide is started; nothing in this
    ''' module resets them.
    ''' </summary>
    Public ADJS_ChannelIsFadingIn(64) As Boolean
    Public ADJS_ChannelIsFadingOut(64) As Boolean
    Public ADJS_StopChannelAfterFade(64) As Boolean
    ''' <summary>
    ''' Passed as the identifier argument of every StreamVolumeSlide call in this module.
    ''' </summary>
    Public ADJS_VolumeDesignerUniqueID As Integer
    ''' <summary>
    ''' Scale factor of the linear and dB conversions below; with 50, a linear value of 10 maps to
    ''' -50 and 100 maps to 0.
    ''' </summary>
    Public ADJS_dbScale As Integer = 50

    ''' <summary>
    ''' Gate for the query routines: while False they return 0 or a zeroed time string instead of
    ''' asking the engine. ADJS_LoadSound and ADJS_CloseSound do not change it.
    ''' </summary>
    Public ADJS_SoundIsLoaded(64) As Boolean
    Public ADJS_EQLoadedInChannel(64) As Boolean

    Public ADJS_AudioFileFormats As String = ""

    Public ADJS_RampUpTime As Integer = 0

    ''' <summary>
    ''' Written by ADJS_StopSound with the volume a channel had before it was muted for a buffered
    ''' stop.
    ''' </summary>
    Public ADJS_ChannelVolume(64) As Single
    ''' <summary>
    ''' Set by ADJS_StopSound when a channel is muted instead of stopped; together with
    ''' ADJS_ChannelStopWaitTime it describes the pending stop.
    ''' </summary>
    Public ADJS_ChannelMarkedForStop(64) As Boolean
    Public ADJS_ChannelStopWaitTime(64) As Integer


    '##############################
    ' Section AudioDjStudio ADJS
    ' General Functions
    '##############################
    '
    Public Sub ADJS_ReportAudioErrors(adjserror As Integer, fromModule As String, channel As Short)
        If SystemMessages.mnuAudioEngineErrors.Checked = True Then
            If channel = -1 Then
                If adjserror < 0 Then
                    SystemMessages.AddSystemMessage("Global >AUDIO ERROR: " & adjserror & " reported from module " & fromModule, "Audio Engine Error")
                End If
            Else
                If adjserror < 0 Then
                    SystemMessages.AddSystemMessage("Channel: " & CStr(channel) & " >AUDIO ERROR: " & adjserror & " reported from module " & fromModule, "Audio Engine Error")
                End If
            End If
        End If
        If SystemMessages.mnuSystem.Checked = True Then
            If channel = -1 Then
                If adjserror >= 0 Then
                    SystemMessages.AddSystemMessage("Global >AUDIO STATUS (no error): " & adjserror & " reported from module " & fromModule, "Audio Engine Error")
                End If
            Else
                If adjserror >= 0 Then
                    SystemMessages.AddSystemMessage("Channel: " & CStr(channel) & " >AUDIO STATUS (no error): " & adjserror & " reported from module " & fromModule, "Audio Engine Error")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the engine's code so the caller can test it, and also leaves it in ADJS_ErrorCode;
    ''' ADJS_SoundIsLoaded is left for the caller to maintain.
    ''' </summary>
    Public Function ADJS_LoadSound(channel As Short, pathfilename As String) As Integer
        ADJS_ErrorCode = MainForm.ADJS.LoadSoundFast(channel, pathfilename)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_LoadSound", channel)
        Return ADJS_ErrorCode
    End Function

    Public Sub ADJS_CloseSound(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.CloseSound(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_CloseSound", channel)
    End Sub

    ''' <summary>
    ''' Sets the engine's sample rate on every channel from startchannel to endchannel inclusive;
    ''' the status line is logged once before the loop and carries the rate in its text.
    ''' </summary>
    Public Sub ADJS_Set_Samplerate(startchannel As Short, endchannel As Short)
        Dim cn As Short
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SetSamplerate [Set to " & ADJS_SampleRate & "KHz]", startchannel)
        For cn = startchannel To endchannel
            MainForm.ADJS.SetSampleRate(cn, ADJS_SampleRate)
        Next
    End Sub

    ''' <summary>
    ''' Builds a file dialog filter string: pairs of "description|patterns" separated by "|", led by
    ''' one entry that matches every supported extension and closed by an all-files entry.
    ''' </summary>
    Public Sub ADJS_DefineAudioFileFormats()
        SystemMessages.AddSystemMessage("Defining Audio File Formats...", "System")
        ADJS_AudioFileFormats = "(*.mp3;*.mp2;*.wav;*.ogg;*.aiff;*.aif;*.wma;*.wmv;*.asx;*.asf;*.m4a;*.mp4;*.flac;*.caf;*.voc;*.aac;*.ac3;*.wv;*.mpc;*.mpp;*.mp+;*.ape;*.spx;*.sf;*.paf;*.au;*.svx;*.pvf;*.nist;*.sph;*.it;*.xm;*.s3m;*.mod;*.mtm;*.mo3;*.cda)|*.mp3;*.mp2;*.wav;*.ogg;*.aiff;*.aif;*.wma;*.wmv;*.asx;*.asf;*.m4a;*.mp4;*.flac;*.caf;*.voc;*.aac;*.ac3;*.wv;*.mpc;*.mpp;*.mp+;*.ape;*.spx;*.sf;*.paf;*.au;*.svx;*.pvf;*.nist;*.sph;*.it;*.xm;*.s3m;*.mod;*.mtm;*.mo3;*.cda|MP3 and MP2 sounds (*.mp3;*.mp2)|*.mp3;*.mp2|AAC and MP4 sounds (*.aac;*.mp4)|*.aac;*.mp4|WAV sounds (*.wav)|*.wav|OGG Vorbis sounds (*.ogg)|*.ogg|AIFF sounds (*.aiff;*.aif)|*.aiff;*.aif|Windows Media sounds (*.wma;*.wmv;*.asx;*.asf)|*.wma;*.wmv;*.asx;*.asf|AC3 sounds (*.ac3)|*.ac3;|ALAC sounds (*.m4a)|*.ac3;|FLAC sounds (*.flac)|*.flac;|Core Audio sounds (*.caf)|*.caf;|Creative sounds (*.voc)|*.voc;|WavPack sounds (*.wv)|*.wv;|Musepack sounds (*.mpc;*.mpp;*.mp+)|*.mpc;*.mpp;*.mp+|Monkey's Audio sounds (*.ape)|*.ape;|Speex sounds (*.spx)|*.spx;|IRCAM sounds (*.sf)|*.sf;|Ensoniq PARIS sounds (*.paf)|*.paf;|Sun/NeXT sounds (*.au)|*.au;|Amiga SVX sounds (*.svx)|*.svx;|Portable Voice Format sounds (*.pvf)|*.pvf;|Sphere NIST sounds (*.nist;*.sph)|*.nist;*.sph|MOD music (*.it;*.xm;*.s3m;*.mod;*.mtm;*.mo3)|*.it;*.xm;*.s3m;*.mod;*.mtm;*.mo3|CD tracks (*.cda)|*.cda|All files (*.*)|*.*"
    End Sub

    ''' <summary>
    ''' Decides by extension alone whether a path looks like a playable sound, using the same
    ''' extensions as ADJS_DefineAudioFileFormats; the file itself is never opened.
    ''' </summary>
    Public Function ADJS_IsValidSoundfile(filepath As String) As Boolean
        Dim FileTypes(36) As String
        FileTypes(0) = "mp3"
        FileTypes(1) = "mp2"
        FileTypes(2) = "wav"
        FileTypes(3) = "ogg"
        FileTypes(4) = "aiff"
        FileTypes(5) = "aif"
        FileTypes(6) = "wma"
        FileTypes(7) = "wmv"
        FileTypes(8) = "asx"
        FileTypes(9) = "asf"
        FileTypes(10) = "m4a"
        FileTypes(11) = "mp4"
        FileTypes(12) = "flac"
        FileTypes(13) = "caf"
        FileTypes(14) = "voc"
        FileTypes(15) = "aac"
        FileTypes(16) = "ac3"
        FileTypes(17) = "wv"
        FileTypes(18) = "mpc"
        FileTypes(19) = "mpp"
        FileTypes(20) = "mp+"
        FileTypes(21) = "ape"
        FileTypes(22) = "spx"
        FileTypes(23) = "sf"
        FileTypes(24) = "paf"
        FileTypes(25) = "au"
        FileTypes(26) = "svx"
        FileTypes(27) = "pvf"
        FileTypes(28) = "nist"
        FileTypes(29) = "sph"
        FileTypes(30) = "it"
        FileTypes(31) = "xm"
        FileTypes(32) = "s3m"
        FileTypes(33) = "mod"
        FileTypes(34) = "mtm"
        FileTypes(35) = "mo3"
        FileTypes(36) = "cda"
        ' The test is a case-insensitive suffix match without the dot, so "Song.MP3" passes, and
        ' so does any path whose last letters equal one of the entries; an empty path matches none
        ' and returns False.
        For n = 0 To 36
            If filepath.EndsWith(FileTypes(n), StringComparison.CurrentCultureIgnoreCase) = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fills a two-column ListView with properties of the sound loaded in a channel: path,
    ''' channels, type, sample rate, bits, length and file creation date always, plus six tag rows
    ''' only for MP3 files. Labels are English when UILanguage is exactly "english" and German
    ''' otherwise.
    ''' </summary>
    Public Sub ADJS_ReadSoundInfo(ByRef OutputListView As ListView, channel As Short)
        ' Any runtime error in the body jumps to Finish and leaves the routine without a message.
        On Error GoTo Finish
        Dim SoundInfo As New AudioDjStudio.SoundInfo2
        ' "-" and an empty string both mean no file is assigned to the channel, so the list is
        ' left as it is.
        If Preset_TempBuffer.LoadedSoundFile(channel) = "-" Then Exit Sub
        If Preset_TempBuffer.LoadedSoundFile(channel) = "" Then Exit Sub

        If Preset_TempBuffer.IsCaption(SelectedChannel) = True Then Exit Sub
        Dim LoadedFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(Preset_TempBuffer.LoadedSoundFile(channel))
        Dim FileCreationDate As String = LoadedFileInfo.CreationTime.ToString("dd.MM.yyyy")
        ' A non-zero result from the engine means no info could be read; the list is emptied so it
        ' does not show a previous file.
        If MainForm.ADJS.ReadSoundInfo2(channel, SoundInfo) <> 0 Then
            OutputListView.Items.Clear()
            Exit Sub
        End If
        ' BeginUpdate and EndUpdate bracket the rebuild so the ListView repaints once after all
        ' rows are added.
        OutputListView.BeginUpdate()
        OutputListView.Items.Clear()

        'Define ListView Item texts
        '==========================

        Dim x(13) As String

        If UILanguage = "english" Then
            x(0) = "Path"
            x(1) = "Channels"
            x(2) = "Type"
            x(3) = "Samplerate"
            x(4) = "Bits"
            x(5) = "Length"
            x(6) = "Date"
            x(7) = "Album"
            x(8) = "Artist"
            x(9) = "Title"
            x(10) = "Track"
            x(11) = "Year"
            x(12) = "Genre"
        Else
            x(0) = "Pfad"
            x(1) = "Kanäle"
            x(2) = "Typ"
            x(3) = "Samplerate"
            x(4) = "Bits"
            x(5) = "Länge"
            x(6) = "Datum"
            x(7) = "Album"
            x(8) = "Künstler"
            x(9) = "Titel"
            x(10) = "Track"
            x(11) = "Jahr"
            x(12) = "Genre"
        End If

        ' Each row is an array of label and value; lvwAddItem turns it into one ListViewItem whose
        ' first text is the label and second the value.
        lvwAddItem(OutputListView, {x(0), Preset_TempBuffer.LoadedSoundFile(channel)})
        lvwAddItem(OutputListView, {x(1), CStr(SoundInfo.nChannels)})
        lvwAddItem(OutputListView, {x(2), ReturnFiletype(SoundInfo.nFileType)})
        lvwAddItem(OutputListView, {x(3), CStr(SoundInfo.nFrequency)})
        lvwAddItem(OutputListView, {x(4), CStr(SoundInfo.nWAVBitsPerSample)})

        lvwAddItem(OutputListView, {x(5), ADJS_GetSoundLengthStringInclMSec(channel)})
        lvwAddItem(OutputListView, {x(6), FileCreationDate})

        ' Only MP3 files get the album, artist, title, track, year and genre rows, taken from the
        ' engine's ID3v1 fields.
        If SoundInfo.nFileType = AudioDjStudio.enumFileTypes.filetypeMP3 Then
            lvwAddItem(OutputListView, {x(7), SoundInfo.strMP3Tag1Album})
            lvwAddItem(OutputListView, {x(8), SoundInfo.strMP3Tag1Artist})
            lvwAddItem(OutputListView, {x(9), SoundInfo.strMP3Tag1Title})
            lvwAddItem(OutputListView, {x(10), SoundInfo.strMP3Tag1Track})
            lvwAddItem(OutputListView, {x(11), SoundInfo.strMP3Tag1Year})
            lvwAddItem(OutputListView, {x(12), SoundInfo.strMP3Tag1GenreString})
        End If

        OutputListView.EndUpdate()

        Exit Sub
Finish:
    End Sub

    Private Sub lvwAddItem(lview As ListView, ParamArray Text() As String)
        With lview.Items
            .Add(New ListViewItem(Text))
        End With
    End Sub

    ''' <summary>
    ''' Turns the engine's numeric file type into a readable name. The value is shifted by one
    ''' because Choose counts from 1: type 0 becomes 1 and yields "MP3", type 4 becomes 5 and yields
    ''' "OGG(Vorbis)". Values outside the checked range give "error/unknown".
    ''' </summary>
    Private Function ReturnFiletype(filetype As Integer) As String
        On Error GoTo Finish
        filetype = filetype + 1
        Dim Result As String = ""
        If (filetype < 0) Or (filetype > 33) Then
            Result = "error/unknown"
        Else
            Result = Choose(filetype, "MP3", "WAV", "MP2", "MP1", "OGG(Vorbis)", "Windows Media Audio", "MOD Music", "MTM MOD Music", "S3M MOD Music", "XM MOD Music", "IT MOD Music", "MO3 MOD Music", "CD(Track)", "AIFF", "FLAC", "AAC", "MP4", "AC3", "ALAC", "WavPack", "Encoded(WAV)", "Sun/NeXT AU", "Ensoniq(PARIS)", "Commodore Amiga IFF / SVX", "Sphere(NIST)", "Creative(VOC)", "Berkeley/IRCAM/CARL", "SF 64bit RIFF/WAV", "Portable Voice Format", "Core Audio File", "Raw(File)", "Monkey's Audio", "MusePack", "Speex")
        End If
Finish:
        Return Result
    End Function

#Region "Volume Control Functions"

    'Prelimiary Funcions for Editing the Stream Volume Smoothing and Stream Volume Slide
    '=====================================================================================

    Public Sub ADJS_SetSmoothingTimeLength(ramp_up_time As Integer)
        Dim n As Short
        For n = 0 To ADJS_AudioChannels
            MainForm.ADJS.StreamVolumeSmoothingSet(n, True, ramp_up_time, AudioDjStudio.enumVolumeCurves.volumecurveLinear, 0)
        Next
    End Sub

    ''' <summary>
    ''' Applies the smoothing time used on seek operations to every channel from 0 to
    ''' ADJS_AudioChannels inclusive.
    ''' </summary>
    Public Sub ADJS_SetSmoothingTimeOnSeekOps(ramp_up_time As Integer)
        Dim n As Short
        For n = 0 To ADJS_AudioChannels
            MainForm.ADJS.SetSmoothingTimeOnSeekOps(n, ramp_up_time)
        Next
    End Sub

#End Region

#Region "Play Functions"

    Public Sub ADJS_PlaySound(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.PlaySound(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySound", channel)
    End Sub

    Public Sub ADJS_PlaySound_Looped(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.PlaySound(channel, True)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySound_Looped", channel)
    End Sub

    ''' <summary>
    ''' ScaleUnits is switched to milliseconds first because the engine reads FromPosition and
    ''' ToPosition in its current units; for example 5000 and 12000 play from 5 s to 12 s.
    ''' </summary>
    Public Sub ADJS_PlaySound_Range(channel As Short, FromPosition As Integer, ToPosition As Integer)
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
        ADJS_ErrorCode = MainForm.ADJS.PlaySound(channel, FromPosition, ToPosition)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySound_Range", channel)
    End Sub

    Public Sub ADJS_PlaySound_Range_Looped(channel As Short, FromPosition As Integer, ToPosition As Integer)
        ' Same as ADJS_PlaySound_Range, with an extra -1 argument selecting the looped form of the
        ' call.
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
        ADJS_ErrorCode = MainForm.ADJS.PlaySound(channel, FromPosition, ToPosition, -1)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySound_Range_Looped", channel)
    End Sub

#End Region

#Region "Pause/Resume/Stop Functions"

    Public Sub ADJS_PauseSound(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.PauseSound(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PauseSound", channel)
    End Sub

    Public Sub ADJS_ResumeSound(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.ResumeSound(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Resume Sound", channel)
    End Sub

    ''' <summary>
    ''' Without clear_buffer, or when the channel is not playing, the engine stops the channel at
    ''' once. With clear_buffer on a playing channel, the channel is not stopped here: its current
    ''' volume is saved in ADJS_ChannelVolume, it is muted to -100, a wait time is stored from the
    ''' active engine's buffer size or ASIO latency, and ADJS_ChannelMarkedForStop is set.
    ''' </summary>
    Public Sub ADJS_StopSound(channel As Short, Optional clear_buffer As Boolean = False)
        If (ADJS_ChannelIsPlaying(channel) = True And clear_buffer = True) Then 'Clear Buffer
            ADJS_ChannelVolume(channel) = ADJS_Get_Volume(channel)
            ADJS_Set_Volume(channel, -100)
            'Delay next volume restoration in this channel by the Global Audio Buffer Size to avoid noise
            If ADJS_AudioEngine = "WDM" Then
                ADJS_ChannelStopWaitTime(channel) = ROSWDM.ROSWDM_BufferSize
            ElseIf ADJS_AudioEngine = "WASAPI" Then
                ADJS_ChannelStopWaitTime(channel) = ROSWASAPI.ROSWASAPI_BufferSize
            ElseIf ADJS_AudioEngine = "ASIO" Then
                ADJS_ChannelStopWaitTime(channel) = ZENNENO.ZENNENO_DeviceLatencyInMSec
            End If
            ADJS_ChannelMarkedForStop(channel) = True
        Else
            MainForm.ADJS.StopSound(channel)
        End If
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_StopSound", channel)
    End Sub

#End Region

#Region "Playback Position Functions"

    ''' <summary>
    ''' units selects the scale of new_position: 0 milliseconds, 1 seconds, 2 minutes, 3 the
    ''' engine's hours/minutes scale, 4 percent. Any other value leaves ScaleUnits as the last
    ''' caller set it, so the seek is read in that scale.
    ''' </summary>
    Public Sub ADJS_SetPlaybackPosition(channel As Short, new_position As UInteger, units As Integer)
        Select Case units
            Case 0
                MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
            Case 1
                MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleSec
            Case 2
                MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMin
            Case 3
                MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleHM
            Case 4
                MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scalePerc
        End Select
        ADJS_ErrorCode = MainForm.ADJS.SeekSound(channel, new_position)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SeekSound", channel)
    End Sub

    ''' <summary>
    ''' Percentages outside 0 to 100 are ignored and the position stays where it was; 50 seeks to
    ''' the middle of the sound.
    ''' </summary>
    Public Sub ADJS_SetPlaybackPositionPercent(channel As Short, percent As Short)
        If percent >= 0 And percent <= 100 Then
            ADJS_SetPlaybackPosition(channel, CUInt(percent), 4)
        End If
    End Sub

    Public Sub ADJS_SetPlaybackPositionMSec(channel As Short, new_position As UInteger)
        ADJS_SetPlaybackPosition(channel, new_position, 0)
    End Sub

#End Region

#Region "Loop function"

    Public Sub ADJS_Disable_Loop(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.PlaySoundDisableLoop(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySoundDisableLoop", channel)
    End Sub

    ''' <summary>
    ''' The loop range is read in milliseconds because ScaleUnits is set just before the call.
    ''' </summary>
    Public Sub ADJS_Enable_Loop(channel As Short, FromPosition As Integer, ToPosition As Integer)
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
        ADJS_ErrorCode = MainForm.ADJS.PlaySoundEnableLoop(channel, FromPosition, ToPosition, -1)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_PlaySoundDisableLoop", channel)
    End Sub

#End Region

#Region "Status Functions"

    ''' <summary>
    ''' Each of these status checks compares the engine's player status with one state, so a channel
    ''' can be in none of playing, paused or stopped, for example while no sound is loaded.
    ''' </summary>
    Public Function ADJS_ChannelIsPlaying(channel As Short) As Boolean
        If MainForm.ADJS.GetPlayerStatus(channel) = AudioDjStudio.enumPlayerStatus.playerstatusPlaying Then Return True Else Return False
    End Function

    Public Function ADJS_ChannelIsPaused(channel As Short) As Boolean
        If MainForm.ADJS.GetPlayerStatus(channel) = AudioDjStudio.enumPlayerStatus.playerstatusPaused Then Return True Else Return False
    End Function

    Public Function ADJS_ChannelIsStopped(channel As Short) As Boolean
        If MainForm.ADJS.GetPlayerStatus(channel) = AudioDjStudio.enumPlayerStatus.playerstatusStopped Then Return True Else Return False
    End Function

    Public Function ADJS_ChannelIsSliding(channel As Short) As Boolean
        Return MainForm.ADJS.StreamVolumeIsSliding(channel)
    End Function

#End Region

#Region "Query Playback Position functions"

    ''' <summary>
    ''' The engine writes the position as a Double in milliseconds; returning it as Integer rounds
    ''' it, so 1234.6 becomes 1235.
    ''' </summary>
    Public Function ADJS_GetPlaybackPositionMSec(channel As Short) As Integer
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
        Dim playback_pos As Double
        If ADJS_SoundIsLoaded(channel) = True Then
            MainForm.ADJS.SoundPositionGet(channel, playback_pos, True)
            Return playback_pos
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same as the millisecond version, but the engine is switched to seconds first, so 83.7 s
    ''' comes back as 84.
    ''' </summary>
    Public Function ADJS_GetPlaybackPositionSec(channel As Short) As Integer
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleSec
        Dim playback_pos As Double
        If ADJS_SoundIsLoaded(channel) = True Then
            MainForm.ADJS.SoundPositionGet(channel, playback_pos, True)
            Return playback_pos
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' When no sound is loaded, the placeholder has the same shape the flags would give: hours add
    ''' a leading "00:" field and milliseconds add a trailing ":000".
    ''' </summary>
    Public Function ADJS_GetPlaybackPositionString(channel As Short, showHour As Boolean, showMS As Boolean) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.SoundPositionStringGet(channel, showHour, showMS, ":", ":", 3, True)
        Else
            If showHour = True And showMS = True Then
                Return "00:00:00:000"
            ElseIf showHour = True And showMS = False Then
                Return "00:00:00"
            ElseIf showHour = False And showMS = True Then
                Return "00:00:000"
            Else
                Return "00:00"
            End If
        End If
    End Function

    Public Function ADJS_GetPlaybackPositionAsPercentString(channel As Short) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return CStr(MainForm.ADJS.GetCurrentPercentage(channel)) & "%"
        Else
            Return "0%"
        End If
    End Function

    Public Function ADJS_GetPlaybackPositionAsPercent(channel As Short) As Integer
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.GetCurrentPercentage(channel)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Remaining time is the duration minus the current position, both read in milliseconds; for
    ''' 180000 and 45500 the string is built from 134500 ms. The unloaded placeholders follow the
    ''' same shapes as ADJS_GetPlaybackPositionString.
    ''' </summary>
    Public Function ADJS_GetPlaybackCountdownString(channel As Short, showHour As Boolean, showMS As Boolean) As String
        MainForm.ADJS.ScaleUnits = AudioDjStudio.enumScaleUnits.scaleMSec
        If ADJS_SoundIsLoaded(channel) = True Then
            Dim soundLength As Integer = MainForm.ADJS.GetSoundDuration(channel)
            Dim playback_pos As Double
            MainForm.ADJS.SoundPositionGet(channel, playback_pos, True)
            Return ADJS_ConvertMSToTimeString(soundLength - playback_pos, showHour, showMS)
        Else
            If showHour = True And showMS = True Then
                Return "00:00:00:000"
            ElseIf showHour = True And showMS = False Then
                Return "00:00:00"
            ElseIf showHour = False And showMS = True Then
                Return "00:00:000"
            Else
                Return "00:00"
            End If
        End If
    End Function

#End Region

#Region "Query Playback Length functions"

    ''' <summary>
    ''' The duration comes back in the engine's current ScaleUnits, which this function leaves as
    ''' the last caller set it; the Double result is rounded to Integer on return.
    ''' </summary>
    Public Function ADJS_GetSoundLengthMSec(channel As Short) As Integer
        Dim sound_length As Double
        If ADJS_SoundIsLoaded(channel) = True Then
            MainForm.ADJS.SoundDurationGet(channel, sound_length, True)
            Return sound_length
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The four length strings differ only in the hours and milliseconds flags passed to the
    ''' engine; each unloaded placeholder matches the shape its flags would give.
    ''' </summary>
    Public Function ADJS_GetSoundLengthString(channel As Short) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.SoundDurationStringGet(channel, True, False, ":", ":", 3, True)
        Else
            Return "00:00:00"
        End If
    End Function

    Public Function ADJS_GetSoundLengthStringInclMSec(channel As Short) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.SoundDurationStringGet(channel, True, True, ":", ":", 3, True)
        Else
            Return "00:00:00:000"
        End If
    End Function

    Public Function ADJS_GetSoundLengthStringShort(channel As Short) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.SoundDurationStringGet(channel, False, False, ":", ":", 3, True)
        Else
            Return "00:00"
        End If
    End Function

    Public Function ADJS_GetSoundLengthStringShortInclMSec(channel As Short) As String
        If ADJS_SoundIsLoaded(channel) = True Then
            Return MainForm.ADJS.SoundDurationStringGet(channel, False, True, ":", ":", 3, True)
        Else
            Return "00:00:000"
        End If
    End Function

#End Region

#Region "Utility & Conversion Functions"

    Public Function ADJS_ConvertMSToTimeString(milliseconds As Double, showHour As Boolean, showMS As Boolean) As String
        Return MainForm.ADJS.FromMsToFormattedTime(milliseconds, showHour, showMS, ":", ":", 3)
    End Function

#End Region

#Region "Set Volume Function"

    ''' <summary>
    ''' The trailing 1 selects the engine's volume scale used across this module, in which -100 is
    ''' the value used for silence by the mute in ADJS_StopSound and by the fades.
    ''' </summary>
    Public Sub ADJS_Set_Volume(channel As Short, value As Single)
        MainForm.ADJS.StreamVolumeLevelSet(channel, value, 1)
    End Sub

#End Region

#Region "Get Volume Function"

    Public Function ADJS_Get_Volume(channel As Short) As Single
        Dim CurrentValue As Single
        MainForm.ADJS.StreamVolumeLevelGet(channel, CurrentValue, 1)
        Return CurrentValue
    End Function

#End Region

#Region "Set Pan Function"

    Public Sub ADJS_Set_Pan(channel As Short, value As Integer)
        MainForm.ADJS.StreamBalanceSet(channel, value)
    End Sub

#End Region

#Region "Set Preamp Functions"

    ''' <summary>
    ''' A value of exactly 0 switches the pre-amplifier off instead of setting a zero gain; any
    ''' other value enables it and applies the value on the same scale as the volume calls.
    ''' </summary>
    Public Sub ADJS_SetPreampLevel(channel As Short, value As Single)
        Select Case value
            Case 0
                MainForm.ADJS.PreAmplifierEnable(channel, False)
            Case Else
                MainForm.ADJS.PreAmplifierEnable(channel, True)
                MainForm.ADJS.PreAmplifierSetValue(channel, value, 1)
        End Select
    End Sub

#End Region

#Region "ConvertDB & Linear Volume Functions"

    ''' <summary>
    ''' Maps a 0 to 100 linear level to the module's dB scale as ADJS_dbScale times
    ''' log10(value/100), rounded to one decimal; with scale 50, 50 gives -15.1 and 100 gives 0.
    ''' Zero and negative inputs return -100, the floor ConvertDBToLinear maps back to 0.
    ''' </summary>
    Public Function ConvertLinearToDB(value As Single) As Single
        Dim result As Single
        Try
            If value > 0 Then
                result = Round(ADJS_dbScale * Math.Log10(value / 100), 1)
            Else
                result = -100
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Inverse of ConvertLinearToDB, rounded to a whole number: with scale 50, -50 gives 100 times
    ''' 10^-1 = 10, and -15.1 gives about 49.9, rounded to 50. Any value at or below -100 returns 0.
    ''' </summary>
    Public Function ConvertDBToLinear(value As Single) As Single
        Dim result As Single
        Try
            If value > -100 Then
                result = Round(100 * (10 ^ (value / ADJS_dbScale)))
            Else
                result = 0
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

#End Region

#Region "Set Variable Speed"

    Public Sub ADJS_Set_VariSpeed(channel As Short, value As Integer)
        MainForm.ADJS.SetRatePerc(channel, value)
    End Sub

#End Region

#Region "Set FadeIn & FadeOut"

    ''' <summary>
    ''' Starts a volume slide from the current level up to the preset volume of the channel. The
    ''' preset stores fade time in seconds as text, so "2.5" becomes 2500 ms; the curve name selects
    ''' one of four engine curves.
    ''' </summary>
    Public Sub ADJS_Set_FadeIn(channel As Short)
        Dim fadein As Integer = Val(Preset_TempBuffer.FadeIn(channel)) * 1000
        Dim fadeincurve_index As AudioDjStudio.enumVolumeCurves
        Select Case Preset_TempBuffer.FadeInCurve(channel)
            Case "Linear"
                fadeincurve_index = AudioDjStudio.enumVolumeCurves.volumecurveLinear
            Case "Slow"
                fadeincurve_index = AudioDjStudio.enumVolumeCurves.volumecurveSlow
            Case "Fast"
                fadeincurve_index = AudioDjStudio.enumVolumeCurves.volumecurveFast
            Case "Smooth"
                fadeincurve_index = AudioDjStudio.enumVolumeCurves.volumecurveSmooth
        End Select
        ' The result code is kept so ADJS_ReportAudioErrors can log a failed slide; the fading
        ' flag is set whatever the result.
        ADJS_ErrorCode = MainForm.ADJS.StreamVolumeSlide(channel, fadein, Preset_TempBuffer.Volume(channel), 1, fadeincurve_index, ADJS_VolumeDesignerUniqueID)
        ADJS_ChannelIsFadingIn(channel) = True
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Set_FadeIn", channel)
    End Sub

    ''' <summary>
    ''' Starts a volume slide down to -100 over the preset fade-out time, converted from seconds to
    ''' milliseconds as in ADJS_Set_FadeIn, with the curve chosen by name.
    ''' </summary>
    Public Sub ADJS_Set_FadeOut(channel As Short)
        Dim fadeOutCurveIndex As AudioDjStudio.enumVolumeCurves
        Select Case Preset_TempBuffer.FadeOutCurve(channel)
            Case "Linear"
                fadeOutCurveIndex = AudioDjStudio.enumVolumeCurves.volumecurveLinear
            Case "Slow"
                fadeOutCurveIndex = AudioDjStudio.enumVolumeCurves.volumecurveSlow
            Case "Fast"
                fadeOutCurveIndex = AudioDjStudio.enumVolumeCurves.volumecurveFast
            Case "Smooth"
                fadeOutCurveIndex = AudioDjStudio.enumVolumeCurves.volumecurveSmooth
        End Select
        Dim fadeout As Integer = Val(Preset_TempBuffer.FadeOut(channel)) * 1000
        ADJS_ErrorCode = MainForm.ADJS.StreamVolumeSlide(channel, fadeout, -100, 1, fadeOutCurveIndex, ADJS_VolumeDesignerUniqueID)
        ADJS_ChannelIsFadingOut(channel) = True
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Set_FadeOut", channel)
    End Sub

#End Region

#Region "Reset_Fades"

    ''' <summary>
    ''' Slides the channel to -100 over 100 ms with a linear curve; the immediate version below uses
    ''' a duration of 0.
    ''' </summary>
    Public Sub ADJS_Reset_Fades_Delayed(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.StreamVolumeSlide(channel, 100, -100, 1, AudioDjStudio.enumVolumeCurves.volumecurveLinear, ADJS_VolumeDesignerUniqueID)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Reset_Fades_Delayed", channel)
    End Sub

    Public Sub ADJS_Reset_Fades_Immediately(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.StreamVolumeSlide(channel, 0, -100, 1, AudioDjStudio.enumVolumeCurves.volumecurveLinear, ADJS_VolumeDesignerUniqueID)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Reset_Fades_Immediately", channel)
    End Sub

#End Region

#Region "Surround Playback Functions"

    'Set Surround Configuration
    '==========================

    Public Sub ADJS_Set_Surround_Configuration(channel As Short)
        ' Device index stays 0 unless the engine is WDM or WASAPI, where it is looked up by the
        ' device name stored in the preset.
        Dim dev_index As Short = 0
        Select Case ADJS_AudioEngine
            Case "WDM"
                dev_index = ROSWDM.GetWDMOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            Case "WASAPI"
                dev_index = ROSWASAPI.GetWASAPIOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
        End Select
        Dim device_speakers As Integer = MainForm.ADJS.GetOutputSpeakersCount(dev_index)
        If device_speakers >= 8 Then 'Speaker input is 7.1 (8)
            ADJS_ErrorCode = MainForm.ADJS.SetOutputSpeakersConfig(dev_index, AudioDjStudio.enumSpeakersConfig.speaker71)
        ElseIf device_speakers >= 6 Then 'Speaker input is 5.1 (6) 
            ADJS_ErrorCode = MainForm.ADJS.SetOutputSpeakersConfig(dev_index, AudioDjStudio.enumSpeakersConfig.speaker51)
        ElseIf device_speakers >= 4 Then 'Speaker imput is 4.0 (4) 
            ADJS_ErrorCode = MainForm.ADJS.SetOutputSpeakersConfig(dev_index, AudioDjStudio.enumSpeakersConfig.speakerQuad)
        Else
            ADJS_ErrorCode = MainForm.ADJS.SetOutputSpeakersConfig(dev_index, AudioDjStudio.enumSpeakersConfig.speakerStereo)
        End If
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Set_Surround_Configuration", channel)
    End Sub

    'Get number of Surround Speakers
    '================================

    Public Function ADJS_Get_Surround_Speakers_Count(channel As Short) As Short
        Dim dev_index As Short = 0
        Select Case ADJS_AudioEngine
            Case "WDM"
                dev_index = ROSWDM.GetWDMOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            Case "WASAPI"
                dev_index = ROSWASAPI.GetWASAPIOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
        End Select
        Return MainForm.ADJS.GetOutputSpeakersCount(dev_index)
    End Function

    'Set Surround Speaker
    '====================

    Public Sub ADJS_Set_Surround_Speaker(channel As Short, speakerindex As Integer)
        ' Indices 0 to 11 map to no speaker and speakers 1 to 11; any other index changes nothing
        ' on the engine.
        Select Case speakerindex
            Case 0
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speakerNone)
            Case 1
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker01)
            Case 2
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker02)
            Case 3
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker03)
            Case 4
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker04)
            Case 5
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker05)
            Case 6
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker06)
            Case 7
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker07)
            Case 8
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker08)
            Case 9
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker09)
            Case 10
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker10)
            Case 11
                ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakerSet(channel, AudioDjStudio.enumSpeakers.speaker11)
        End Select
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Set_Surround_Speaker", channel)
    End Sub

    'Swap rear and center Speaker
    '============================

    Public Sub ADJS_Swap_Rear_And_Center_Speakers(channel As Short)
        ADJS_ErrorCode = MainForm.ADJS.StreamOutputSpeakersRearAndCenterSwap(channel)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Swap_Rear_And_Center_Speakers", channel)
    End Sub

    'Reset Surround Speaker
    '======================

    Public Sub ADJS_Reset_Surround_Speaker(channel As Short)
        Dim dev_index As Short = 0
        Select Case ADJS_AudioEngine
            Case "WDM"
                dev_index = ROSWDM.GetWDMOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            Case "WASAPI"
                dev_index = ROSWASAPI.GetWASAPIOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
        End Select
        If MainForm.ADJS.GetOutputSpeakersCount(dev_index) > 2 Then
            Preset_TempBuffer.SurroundSpeaker(channel) = 0
            ADJS_Set_Surround_Speaker(channel, 0)
            If channel > 0 Then SfGridWrite.Set_SurroundSpeaker(channel, 0)
        End If
    End Sub

#End Region

#Region "Silent Audio Detection"

    ''' <summary>
    ''' Finds where sound starts in a channel by silence detection and stores that position as its
    ''' cue-in point in the grid, the preset buffer, T3_Interface and, when the audio editor is in
    ''' range mode on the same channel, its marker. With silent True no dialogs or wait message are
    ''' shown; both outcomes are logged.
    ''' </summary>
    Public Sub ADJS_FindCueInPoint(channel As Short, silent As Boolean)
        ' The threshold comes from the preferences as a dB value, used below as an amplitude
        ' ratio.
        Dim CueLevelInDB As Double = Val(Preferences.updCuePointdB.Value)
        Dim dwStartSamplePos, dwEndSamplePos, CueinLevelLinear As Integer
        Dim dBFactor As Integer = 20
        Dim Status As AudioDjStudio.enumErrorCodes
        If ADJS_SoundIsLoaded(channel) = False Then
            If silent = False Then
                If UILanguage = "english" Then
                    MessageBox.Show("No Sound loaded!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Kein Sound geladen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            Exit Sub
        End If
        Try
            ' Amplitude dB to linear, scaled from 32767: -40 dB gives 32767 times 0.01, stored as
            ' 328. A threshold that overflows Integer, such as +100 dB, is caught and set to 0.
            CueinLevelLinear = 32767 * 10 ^ (CueLevelInDB / dBFactor)
        Catch ex As Exception
            SystemMessages.AddSystemMessage("Error while calculating CueLevelInDb to linear value in channel: " & CStr(channel), "Audio Engine Error")
            CueinLevelLinear = 0
        End Try
        If silent = False Then
            If UILanguage = "english" Then
                Message.lblMessage.Text = "Searching for Cue-In point, please wait..."
            Else
                Message.lblMessage.Text = "Suche nach Cue-In Position, bitte warten..."
            End If
            ' The message form is shown and refreshed, then given half a second before the
            ' detection call blocks.
            Message.Show()
            Message.Refresh()
            Wait(500)
        End If
        ' The engine returns the first and last non-silent positions in the two ByRef arguments;
        ' only the start is used.
        Status = MainForm.ADJS.SilenceDetectionOnPlayer(channel, CueinLevelLinear, 0, dwStartSamplePos, dwEndSamplePos)
        If Status = AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SfGridWrite.Set_CueIn(channel, dwStartSamplePos)
            Preset_TempBuffer.CueInPoint(channel) = dwStartSamplePos
            T3_Interface.T3_Set_Cue(channel, dwStartSamplePos)
            If AudioEditor.ASE_EditorMode = "Range" Then
                If SelectedAudioEditorChannel = channel Then
                    AudioEditor.RemoveCueInMarker()
                    AudioEditor.SetCueInMarker()
                End If
            End If
            Draw_Cue_Button(channel, True)
            If silent = False Then Message.Close()
            SystemMessages.AddSystemMessage("Cue-In Point detected at " & dwStartSamplePos.ToString & " msec.", "Audio Engine")
        Else
            ' On failure every place that holds the cue-in is reset to 0, so no stale point from
            ' an earlier detection remains.
            SfGridWrite.Set_CueIn(channel, 0)
            T3_Interface.T3_Set_Cue(channel, 0)
            Preset_TempBuffer.CueInPoint(channel) = 0
            If AudioEditor.ASE_EditorMode = "Range" Then
                If SelectedAudioEditorChannel = channel Then AudioEditor.RemoveCueInMarker()
            End If
            Draw_Cue_Button(channel, True)
            If silent = False Then
                Message.Close()
                If UILanguage = "english" Then
                    MessageBox.Show("No Cue-In point detected!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Cue-In Position konnte nicht ermittelt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            SystemMessages.AddSystemMessage("Cue-In Point not detected!", "Audio Engine")
        End If
    End Sub

    ''' <summary>
    ''' Clears the cue-in point in the same places ADJS_FindCueInPoint fills, without logging or
    ''' dialogs.
    ''' </summary>
    Public Sub ADJS_ResetCueInPoint(channel As Short)
        SfGridWrite.Set_CueIn(channel, 0)
        T3_Interface.T3_Set_Cue(channel, 0)
        Preset_TempBuffer.CueInPoint(channel) = 0
        If AudioEditor.ASE_EditorMode = "Range" Then
            If SelectedAudioEditorChannel = channel Then AudioEditor.RemoveCueInMarker()
        End If
        Draw_Cue_Button(channel, True)
    End Sub

#End Region

#Region "Cuepoints"

    ''' <summary>
    ''' Cue points are identified by the string in cuelistindex; msec is their position in
    ''' milliseconds.
    ''' </summary>
    Public Sub ADJS_Add_CuePoint(channel As Short, cuelistindex As String, msec As Integer)
        ADJS_ErrorCode = MainForm.ADJS.CuePointsAdd(channel, cuelistindex, msec)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Add_CuePoint", channel)
    End Sub

    Public Sub ADJS_Remove_CuePoint(channel As Short, cuelistindex As String)
        ADJS_ErrorCode = MainForm.ADJS.CuePointsRemove(channel, cuelistindex)
        ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Remove_CuePoint", channel)
    End Sub

    ''' <summary>
    ''' Moves a cue point by removing it and adding it again under the same name; both steps report
    ''' their own result, so a remove that fails still leads to an add.
    ''' </summary>
    Public Sub ADJS_Update_CuePoint(channel As Short, cuelistindex As String, msec As Integer)
        ADJS_Remove_CuePoint(channel, cuelistindex)
        ADJS_Add_CuePoint(channel, cuelistindex, msec)
    End Sub

    ''' <summary>
    ''' Counts all cue points of a channel and how many of them are enabled, looked up by name
    ''' through their index, and shows both numbers in the main status bar.
    ''' </summary>
    Public Sub ADJS_GetCuePointStatistics(channel As Short)
        Dim Active As Boolean
        Dim NumberOfOldCuePoints As Integer = MainForm.ADJS.CuePointsGetCount(channel)
        Dim ActiveCuepointCount As Integer = 0
        For n = 0 To NumberOfOldCuePoints - 1
            Dim cuelistindex As String = MainForm.ADJS.CuePointsGetName(channel, n)
            Active = MainForm.ADJS.CuePointsIsEnabled(channel, cuelistindex)
            If Active = True Then ActiveCuepointCount = ActiveCuepointCount + 1
        Next
        If UILanguage = "english" Then
            MainForm.stbStatus.Text = "Cuepoints added: " & NumberOfOldCuePoints & " Cuepoints active: " & ActiveCuepointCount
        Else
            MainForm.stbStatus.Text = "Cue-Punkte hinzugefügt: " & NumberOfOldCuePoints & " Cue-Punkt aktiv: " & ActiveCuepointCount
        End If
    End Sub

    Public Sub ADJS_RemoveOldCuePoints(channel As Short)
        Dim NumberOfOldCuePoints As Integer = MainForm.ADJS.CuePointsGetCount(channel)
        ' From the last to the first, so a removal never shifts a cue point still to be removed.
        For n = NumberOfOldCuePoints - 1 To 0 Step -1
            ' The name is fetched by index because removal works by name.
            Dim cuelistindex As String = MainForm.ADJS.CuePointsGetName(channel, n)
            ADJS_ErrorCode = MainForm.ADJS.CuePointsRemove(channel, cuelistindex)
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_Remove_OldCuePoint", channel)
        Next
    End Sub

#End Region

#Region "Equalizer"

    ''' <summary>
    ''' Adds one equalizer band from the preset's frequency, bandwidth and gain for that band,
    ''' logging success or failure; the other three add routines do the same for their own band.
    ''' </summary>
    Public Sub ADJS_EQAddHighBand(channel As Short)
        If MainForm.ADJS.EqualizerBandAdd(channel, Preset_TempBuffer.EQHighFrequency(channel), Preset_TempBuffer.EQHighBandwidth(channel), Preset_TempBuffer.EQHighGain(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while adding EQ High Band for channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ High Band added for channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQAddHiMidBand(channel As Short)
        If MainForm.ADJS.EqualizerBandAdd(channel, Preset_TempBuffer.EQHiMidFrequency(channel), Preset_TempBuffer.EQHiMidBandwidth(channel), Preset_TempBuffer.EQHiMidGain(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while adding EQ Hi-Mid Band for channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Hi-Mid Band added for channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQAddLoMidBand(channel As Short)
        If MainForm.ADJS.EqualizerBandAdd(channel, Preset_TempBuffer.EQLoMidFrequency(channel), Preset_TempBuffer.EQLoMidBandwidth(channel), Preset_TempBuffer.EQLoMidGain(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while adding EQ Lo-Mid Band for channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Lo-Mid Band added for channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQAddLowBand(channel As Short)
        If MainForm.ADJS.EqualizerBandAdd(channel, Preset_TempBuffer.EQLowFrequency(channel), Preset_TempBuffer.EQLowBandwidth(channel), Preset_TempBuffer.EQLowGain(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while adding EQ Low Band for channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Low Band added for channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    ''' <summary>
    ''' The engine finds the band by frequency, so removal and gain changes only reach a band if the
    ''' preset frequency still equals the one it was added with.
    ''' </summary>
    Public Sub ADJS_EQRemoveHighBand(channel As Short)
        If MainForm.ADJS.EqualizerBandRemove(channel, Preset_TempBuffer.EQHighFrequency(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while removing EQ High Band from channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ High Band removed from channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQRemoveHiMidBand(channel As Short)
        If MainForm.ADJS.EqualizerBandRemove(channel, Preset_TempBuffer.EQHiMidFrequency(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while removing EQ Hi-Mid Band from channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Hi-Mid Band removed from channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQRemoveLoMidBand(channel As Short)
        If MainForm.ADJS.EqualizerBandRemove(channel, Preset_TempBuffer.EQLoMidFrequency(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while removing EQ Lo-Mid Band from channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Lo-Mid Band removed from channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    Public Sub ADJS_EQRemoveLowBand(channel As Short)
        If MainForm.ADJS.EqualizerBandRemove(channel, Preset_TempBuffer.EQLowFrequency(channel)) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while removing EQ Low Band from channel " & CStr(channel), "Audio Engine Error")
        Else
            SystemMessages.AddSystemMessage("EQ Low Band removed from channel " & CStr(channel), "Audio Engine")
        End If
    End Sub

    ''' <summary>
    ''' Changes only the gain of the band at the preset frequency; failures are logged, success is
    ''' not.
    ''' </summary>
    Public Sub ADJS_EQSetHighGain(channel As Short, gain As Single)
        If MainForm.ADJS.EqualizerBandSetGain(channel, Preset_TempBuffer.EQHighFrequency(channel), gain) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while setting EQ High Band EQ in channel " & CStr(channel), "Audio Engine Error")
        End If
    End Sub

    Public Sub ADJS_EQSetHiMidGain(channel As Short, gain As Single)
        If MainForm.ADJS.EqualizerBandSetGain(channel, Preset_TempBuffer.EQHiMidFrequency(channel), gain) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while setting EQ Hi-Mid Band EQ in channel " & CStr(channel), "Audio Engine Error")
        End If
    End Sub

    Public Sub ADJS_EQSetLoMidGain(channel As Short, gain As Single)
        If MainForm.ADJS.EqualizerBandSetGain(channel, Preset_TempBuffer.EQLoMidFrequency(channel), gain) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while setting EQ Lo-Mid Band EQ in channel " & CStr(channel), "Audio Engine Error")
        End If
    End Sub

    Public Sub ADJS_EQSetLowGain(channel As Short, gain As Single)
        If MainForm.ADJS.EqualizerBandSetGain(channel, Preset_TempBuffer.EQLowFrequency(channel), gain) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while setting EQ Low Band EQ in channel " & CStr(channel), "Audio Engine Error")
        End If
    End Sub

    ''' <summary>
    ''' Clears the channel's equalizer in the engine; the preset values are not touched, so the
    ''' bands can be added again from them.
    ''' </summary>
    Public Sub ADJS_EQReset(channel As Short)
        If MainForm.ADJS.EqualizerReset(channel) <> AudioDjStudio.enumErrorCodes.nAudioDjStudioErrorNone Then
            SystemMessages.AddSystemMessage("Error while resetting EQ in channel " & CStr(channel), "Audio Engine Error")
        End If
    End Sub

#End Region

End Module
