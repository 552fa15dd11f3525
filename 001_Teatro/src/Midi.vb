''' <summary>
''' Connects the program to a MIDI input and output port and turns incoming MIDI into playback
''' actions on 64 sound channels. MidiMessageReceived queues note-on, note-off and program-change
''' messages in a 501-slot ring buffer and decodes MIDI Time Code quarter frames at once.
''' MIDITimerTick drains one buffered message every 40 ms and dispatches it to MIDI_NOTE_ON,
''' MIDI_NOTE_OFF or MIDI_PROGRAM_CHANGE_IN. Time code decoding sets per-channel start and stop
''' flags through CheckMTCStartStopTimes, which the timer tick consumes in CheckMTCStartStopSignals,
''' while MIDIStopTimerTick watches for frozen time code. Initialize_Midi must run first: it fills
''' the device and note lists that ReadSettings_Midi then matches against stored registry values
''' before it opens any port.
''' </summary>
Module Midi

    ' ********************************************************
    '              MIDI Global Declarations
    ' ********************************************************

    Private WithEvents MidiInPort As New MIDIModule.MidiInputPortType

    ''' <summary>
    ''' Opened by Midi_Out_Start; a DeviceHandle of 0 is treated throughout as not open, and every
    ''' send method checks it before writing.
    ''' </summary>
    Private MidiOutPort As New MIDIModule.MIDIOutputPortType

    ' ********************************************************
    '              MIDI IN Data Buffer for Events
    ' ********************************************************
    ' With MIDI IN Buffer
    Public MIDI_IN_Message(500) As Integer
    ''' <summary>
    ''' MIDI_IN_Message above is a ring buffer of raw short messages with indexes 0 to 500, written
    ''' by MidiMessageReceived and read by MIDITimerTick. A slot value of 0 means empty: the reader
    ''' only takes a non-zero slot and clears it, and the writer never stores a 0 message. The write
    ''' pointer is incremented before each store and wraps from 501 to 0, so it always names the
    ''' slot written last.
    ''' </summary>
    Public MIDI_IN_Message_WritePointer As Integer = 0
    ''' <summary>
    ''' Slot the reader checks next; Midi_In_Start sets it to 1 so it meets the first write, which
    ''' lands at index 1 because the writer increments before storing.
    ''' </summary>
    Public MIDI_IN_Message_ReadPointer As Integer = 0

    ' ********************************************************
    '               MIDI Event Data Variables
    ' ********************************************************
    Public MIDI_IN_Message_Channel As Byte = 0
    ''' <summary>
    ''' Together with the channel above, these hold the fields of the message MIDITimerTick decoded
    ''' last; the channel is the 0-based MIDI channel (0 to 15) taken from the low nibble of the
    ''' status byte.
    ''' </summary>
    Public MIDI_IN_Message_Note As Byte = 0
    Public MIDI_IN_Message_Velocity As Byte = 0
    Public MIDI_IN_Message_Program As Byte = 0
    ''' <summary>
    ''' Set on quarter-frame pieces 0 and 4, and read by CalculateLoopAdjustment to add the
    ''' milliseconds that passed since that piece arrived.
    ''' </summary>
    Public MTC_Frame_Received_Time As Long = 0 ' the time held in stopwatchabsstarttime when the MTC Frame was received by the MidiMessageReceived module

    ' With MIDI DATA TYPE
    Public MIDI_DATA_TYPE As Integer = 0
    ''' <summary>
    ''' MIDI_DATA_TYPE above is the status high nibble of the current message. This variable keeps
    ''' the high nibble of the latest message that was neither note-on, note-off nor program change;
    ''' MIDITimerTick reports it and resets it, so only the newest such type between two ticks is
    ''' kept.
    ''' </summary>
    Public MIDI_Unprocessed_Type As Integer = 0

    ''' <summary>
    ''' Note names "C0 (0)" to "G10 (127)", one per MIDI note number, filled by MakeMidiNoteStrings.
    ''' </summary>
    Public MidiNoteString(127) As String
    ''' <summary>
    ''' Same naming for the cue list, written by both MakePreferencesMidiNoteStrings and
    ''' MakeCueListMidiNoteStrings and searched by CueList_Midi_Out_Note.
    ''' </summary>
    Public CueListMidiNoteString(127) As String


    ' MTC
    Public MTCStartTimeReached(64) As Boolean
    ''' <summary>
    ''' Per-channel flags indexed 1 to 64 (index 0 unused): CheckMTCStartStopTimes sets the start
    ''' and stop flags on the time code path, and CheckMTCStartStopSignals clears them when it acts
    ''' on them.
    ''' </summary>
    Public MTCStopTimeReached(64) As Boolean
    ''' <summary>
    ''' True while a channel plays because time code started it; MIDIStopTimerTick only stops
    ''' channels that have this flag set.
    ''' </summary>
    Public MTCHasStartedChannel(64) As Boolean

    ''' <summary>
    ''' Note and 0-based channel of the note-on that stops all channels when the all-stop option is
    ''' checked; the channel is stored one lower than the 1-based value shown in the settings.
    ''' </summary>
    Public MIDIStopAllNote As Byte
    Public MIDIStopAllChannel As Byte

    ''' <summary>
    ''' Sync gates for time code: MTC_Valid1 becomes true on piece 0 and MTC_Valid2 on a following
    ''' piece 7, so start and stop checks only run after a full eight-piece sequence has been
    ''' decoded.
    ''' </summary>
    Public MTC_Valid1 As Boolean = False
    Public MTC_Valid2 As Boolean = False
    ''' <summary>
    ''' Frames per second used to convert between timecode fields and frame counts; loaded from
    ''' settings and then overwritten by the rate bits of each piece 7.
    ''' </summary>
    Public MTCFrameRate As Byte = 25
    ''' <summary>
    ''' Current time code position as a total frame count from 00:00:00:00, plus its value at the
    ''' previous MIDIStopTimerTick, which is used to detect frozen time code.
    ''' </summary>
    Public MTCTimeInFrames As Integer = 0
    Public MTCTimeInFrames_Old As Integer = 0
    ''' <summary>
    ''' Running total built up across pieces 1, 3, 5 and 7 of one quarter-frame sequence before it
    ''' is copied into MTCTimeInFrames.
    ''' </summary>
    Public mtc_frames_added As Integer = 0
    Public MTC_TimeDisplay As String = "00:00:00:00"
    ''' <summary>
    ''' When false, quarter frames are ignored and MIDITimerTick skips the MTC checks.
    ''' </summary>
    Public MTCActive As Boolean = False
    ''' <summary>
    ''' Whole milliseconds per frame, set once in Midi_In_Start as CInt(1000 / MTCFrameRate): 40 at
    ''' 25 fps, 42 at 24 fps, 33 at 30 fps.
    ''' </summary>
    Public FramesToMSec As Integer

    ''' <summary>
    ''' Loop mode: looped channels start on any frame at or after their start time, and their
    ''' playback position is realigned to the time code.
    ''' </summary>
    Public MTCLoopPlayback As Boolean = False
    ''' <summary>
    ''' Frame that CheckMTCStartStopTimes expects next; any other frame sets MTCGapDetected, which
    ''' CheckMTCStartStopSignals acts on and clears during its next pass.
    ''' </summary>
    Public MTCNextExpectedFrame As Integer = 0
    Public MTCGapDetected As Boolean = False
    Public MTCDetectGaps As Boolean = False

    ''' <summary>
    ''' Note number after the AutoSel octave offset is applied, kept as Integer so values outside 0
    ''' to 127 can be caught before the conversion to Byte.
    ''' </summary>
    Private AutoSelOffsetResult As Integer = 0

    ''' <summary>
    ''' Nibbles and assembled hours, minutes, seconds and frames of the time code sequence being
    ''' received; high nibbles are stored already multiplied by 16.
    ''' </summary>
    Private mtcFramesLowNibble As Byte = 0
    Private mtcFramesHighNibble As Byte = 0
    Private mtcSecondsLowNibble As Byte = 0
    Private mtcSecondsHighNibble As Byte = 0
    Private mtcMinutesLowNibble As Byte = 0
    Private mtcMinutesHighNibble As Byte = 0
    Private mtcHoursLowNibble As Byte = 0
    Private mtcHoursHighNibble As Byte = 0
    Private mtcHours As Integer = 0
    Private mtcMinutes As Integer = 0
    Private mtcSeconds As Integer = 0
    Private mtcFrames As Integer = 0

    ''' <summary>
    ''' Runs for every incoming short message. The packed Integer holds the status byte in bits 0 to
    ''' 7 and the data bytes in bits 8 to 15 and 16 to 23. Quarter frames (&amp;HF1) are decoded at
    ''' once, not queued, so the 40 ms timer does not delay them; note and program messages are
    ''' queued for MIDITimerTick, and any other status only has its type recorded.
    ''' </summary>
    Private Sub MidiMessageReceived(msg As Integer, timestamp As Integer) Handles MidiInPort.MidiMsgArrived

        If (msg And &HFF) = &HF1 Then ' MIDI Time Code Quarter Frame

            If MTCActive = True Then

                ' The second byte carries the time code piece: its high nibble names which of the
                ' eight pieces this is and its low nibble holds the value.
                MIDI_MTC(CByte(msg >> 8))

            End If
            Exit Sub

        End If

        ' 0 marks an empty buffer slot, so a zero message must not be queued.
        If msg = 0 Then
            Exit Sub
        End If

        ' Masking keeps the message type and drops the channel: &H93 (note-on, 0-based channel 3)
        ' becomes &H90.
        MIDI_DATA_TYPE = msg And &HF0

        Select Case MIDI_DATA_TYPE
            Case &H90, &H80, &HC0

                ' The pointer is incremented before the write and wraps after 500, so after a
                ' reset to 0 the first message lands in slot 1, where the reader starts. If more
                ' than 501 messages arrive between reads, the writer comes round to slots the
                ' reader has not reached yet and replaces their contents.
                MIDI_IN_Message_WritePointer += 1

                If MIDI_IN_Message_WritePointer > 500 Then

                    MIDI_IN_Message_WritePointer = 0

                End If

                MIDI_IN_Message(MIDI_IN_Message_WritePointer) = msg

            Case Else

                ' Register Unprocessed Data Type
                MIDI_Unprocessed_Type = MIDI_DATA_TYPE

        End Select

        Exit Sub

    End Sub

    ''' <summary>
    ''' Order matters: the device combo boxes and the all-stop note list must be filled before
    ''' ReadSettings_Midi selects saved entries by matching their text, and ReadSettings_Midi may
    ''' open the ports it selects.
    ''' </summary>
    Public Sub Initialize_Midi()

        ' *** Initialize Devices

        SystemMessages.AddSystemMessage("Initializing MIDI...", "System")

        ' ************** MIDI-Devices suchen und eintragen in Linkfenster ********************

        SystemMessages.AddSystemMessage("Listing MIDI In Devices...", "System")
        ListMidiInDevices()

        SystemMessages.AddSystemMessage("Listing MIDI Out Devices...", "System")
        ListMidiOutDevices()

        ' ************ MIDI Voreinstellungen laden bzw. erstellen und abspielen

        SystemMessages.AddSystemMessage("Reading MIDI Settings...", "System")
        ' Fills the all-stop note combo box that ReadSettings_Midi searches for the stored note
        ' name; False starts octave numbering at 0, matching the default text "C0 (0)".
        MakePreferencesMidiNoteStrings(False)
        ReadSettings_Midi()

        SystemMessages.AddSystemMessage("Making Note Strings etc...", "System")
        ' Builds the note names for the sound list and the cue list; with False, note 0 is named
        ' in octave 0 in both.
        MakeMidiNoteStrings(False)
        MakeCueListMidiNoteStrings(False)
        SfGridSetup.SfGrid_MakeMidiNoteStrings(False)

    End Sub

    ''' <summary>
    ''' Stops both timers before closing the ports, and closes only ports whose DeviceHandle is
    ''' non-zero; the input stops recording before it is closed.
    ''' </summary>
    Public Sub Close_Midi()

        MainForm.MIDITimer.Enabled = False
        MainForm.MIDIStopTimer.Enabled = False
        If MidiOutPort.DeviceHandle <> 0 Then
            MidiOutPort.Close()
        End If
        If MidiInPort.DeviceHandle <> 0 Then
            MidiInPort.StopRecording()
            MidiInPort.Close()
        End If

    End Sub

    ''' <summary>
    ''' Item 0 of the combo box is "-" and input device n is added at item n + 1, which is why
    ''' Midi_In_Start opens SelectedIndex - 1. Each device is briefly opened through the shared
    ''' MidiInPort to read its label, then closed. With no devices the combo box is disabled and its
    ''' items are left as they were. Any error jumps to Err_Handler, which reports it with the
    ''' method name.
    ''' </summary>
    Public Sub ListMidiInDevices()

        On Error GoTo Err_Handler

        Dim count As Integer
        Dim anzahl As Integer
        anzahl = MIDI_API.NumInDevices()

        If anzahl = 0 Then

            Preferences.cmbMidiInDevice.Enabled = False

        Else

            ' Die Devices überprüfen und den Namen im ComboBox eintragen

            Preferences.cmbMidiInDevice.Enabled = True

            Preferences.cmbMidiInDevice.Items.Clear()
            Preferences.cmbMidiInDevice.Items.Add("-")

            For count = 0 To (anzahl - 1)

                SystemMessages.AddSystemMessage("Opening MIDI In device " & count.ToString, "System")

                MidiInPort.Open(count)

                SystemMessages.AddSystemMessage("Adding MIDI In device: " & MidiInPort.Info.Label, "System")

                Preferences.cmbMidiInDevice.Items.Add(MidiInPort.Info.Label)

                SystemMessages.AddSystemMessage("Closing MIDI In device: " & count.ToString, "System")

                MidiInPort.Close()

            Next count

            ' Selects "-" so that no device is chosen until ReadSettings_Midi picks a saved one.
            Preferences.cmbMidiInDevice.SelectedIndex = 0

        End If

        Exit Sub

Err_Handler:
        ReportError("ListMidiInDevices")
    End Sub

    ''' <summary>
    ''' Lists output devices starting at device 1, so device 0 is not offered; with "-" at item 0,
    ''' combo item n is device n, and Midi_Out_Start passes SelectedIndex unchanged. With exactly
    ''' one device the loop runs zero times and the list holds only "-".
    ''' </summary>
    Public Sub ListMidiOutDevices()

        On Error GoTo Err_Handler

        Dim count As Integer
        Dim anzahl As Integer

        anzahl = MIDI_API.NumOutDevices()

        If anzahl = 0 Then
            Preferences.cmbMidiOutDevice.Enabled = False
        Else
            ' Die Devices überprüfen und den Namen im LinkChnlAdjs eintragen
            Preferences.cmbMidiOutDevice.Enabled = True

            Preferences.cmbMidiOutDevice.Items.Clear()
            Preferences.cmbMidiOutDevice.Items.Add("-")

            For count = 1 To (anzahl - 1)

                SystemMessages.AddSystemMessage("Opening MIDI Out device " & count.ToString, "System")

                MidiOutPort.Open(count)

                SystemMessages.AddSystemMessage("Adding MIDI Out device: " & MidiOutPort.Info.Label, "System")

                Preferences.cmbMidiOutDevice.Items.Add(MidiOutPort.Info.Label)

                SystemMessages.AddSystemMessage("Closing MIDI Out device: " & count.ToString, "System")

                MidiOutPort.Close()

            Next count

            Preferences.cmbMidiOutDevice.SelectedIndex = 0

        End If

        Exit Sub

Err_Handler:
        ReportError("ListMidiOutDevices")

    End Sub

    ''' <summary>
    ''' Reopens the input on the device selected in Preferences and resets the buffer, frame timing
    ''' and MTC state before recording starts. On failure it shows the driver's error text in the
    ''' current UI language and unticks the enable box instead of starting the timers.
    ''' </summary>
    Public Sub Midi_In_Start()

        Dim ret As Integer
        Dim i As Integer

        ' Closing first lets this be called again to switch to another device.
        Midi_In_Stop()

        ' Combo item 0 is "-", so item n maps to input device n - 1.
        ret = MidiInPort.Open(Preferences.cmbMidiInDevice.SelectedIndex - 1)

        ' A non-zero return is an error code; 0 means the device opened.
        If ret Then

            If UILanguage = "english" Then

                MessageBox.Show("Midi-In Device could not be opened!" & vbNewLine & "Error: " & MidiInPort.GetErrorText(ret), "Midi-In Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else

                MessageBox.Show("Midi-In Gerät konnte nicht geöffnet werden!" & vbNewLine & "Fehler: " & MidiInPort.GetErrorText(ret), "Midi-In Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            Preferences.chkMidiInEnabled.Checked = False

        Else

            ' Clearing every slot to 0 marks the whole buffer as empty before recording starts.
            For i = 0 To 500

                MIDI_IN_Message(i) = 0

            Next i
            MIDI_IN_Message_WritePointer = 0
            MIDI_IN_Message_ReadPointer = 1

            ' Fixed here from the frame rate known at start; rates decoded later by MIDI_MTC do
            ' not change it until the next start.
            FramesToMSec = CInt(1000 / MTCFrameRate)

            MidiInPort.StartRecording()

            ' 40 ms is one frame at 25 fps; each tick handles at most one buffered message.
            MainForm.MIDITimer.Interval = 40
            MainForm.MIDITimer.Enabled = True

            If MTCActive = True Then

                ' Cleared so decoding must see a fresh piece 0 to piece 7 sequence before any
                ' start or stop checks run.
                MTC_Valid1 = False
                MTC_Valid2 = False

                ' Checks every 250 ms whether the time code has moved, about six frames at 25 fps.
                MainForm.MIDIStopTimer.Interval = 250

                MainForm.MIDIStopTimer.Enabled = True

            End If

            ' Reset MTC Start signal

            Dim k As Int16

            ' Index 0 is not used; channels run from 1 to 64.
            For k = 1 To 64

                MTCHasStartedChannel(k) = False

            Next k

        End If

    End Sub

    ''' <summary>
    ''' A zero handle means the port is not open, so nothing is stopped; the timers are only
    ''' disabled when an open port is closed.
    ''' </summary>
    Public Sub Midi_In_Stop()

        ' if the handle was never opened, exit
        If MidiInPort.DeviceHandle <> 0 Then
            MidiInPort.StopRecording()
            MidiInPort.Close()
            MainForm.MIDITimer.Enabled = False
            MainForm.MIDIStopTimer.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the output device at SelectedIndex, which lines up with device numbers because
    ''' ListMidiOutDevices starts at device 1 behind the "-" entry. On failure it shows the error
    ''' text and unticks the enable box.
    ''' </summary>
    Public Sub Midi_Out_Start()

        Dim ret As Integer

        Midi_Out_Stop()

        ret = MidiOutPort.Open(Preferences.cmbMidiOutDevice.SelectedIndex)

        If ret Then

            If UILanguage = "english" Then

                MessageBox.Show("Midi-Out Device could not be opened!" & vbNewLine & "Error: " & MidiOutPort.GetErrorText(ret), "Midi-Out Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else

                MessageBox.Show("Midi-Out Gerät konnte nicht geöffnet werden!" & vbNewLine & " Fehler: " & MidiOutPort.GetErrorText(ret), "Midi-Out Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            Preferences.chkMidiOutEnabled.Checked = False

        End If

    End Sub

    Public Sub Midi_Out_Stop()

        ' if the handle was never opened, exit
        If MidiOutPort.DeviceHandle <> 0 Then

            MidiOutPort.Close()

        End If

    End Sub

    ''' <summary>
    ''' Every 40 ms: when MTC is active it acts on the start and stop flags and refreshes the status
    ''' bar time, then takes at most one message from the ring buffer and dispatches it by type.
    ''' Example: the packed value &amp;H643C91 is a note-on (&amp;H90) on 0-based channel 1, note
    ''' &amp;H3C = 60, velocity &amp;H64 = 100.
    ''' </summary>
    Public Sub MIDITimerTick(sender As Object, e As EventArgs)

        ' Check MTC Start Stop signals each 40 msec
        If MTCActive = True Then

            ' Check MTC Start / Stop Sound
            CheckMTCStartStopSignals()

            ' Shows the position as hh:mm:ss:ff with the current frame rate, for example "MTC
            ' 00:00:01:02 (25fr)".
            MainForm.stbMTC.Text = "MTC " & ConvertFramesToTimeString(MTCTimeInFrames) & " (" & CStr(MTCFrameRate) & "fr)"

        End If

        ' A non-zero slot means a message is waiting; the slot is cleared and the pointer advanced
        ' before dispatch, so the same message is never handled twice.
        If (MIDI_IN_Message(MIDI_IN_Message_ReadPointer) <> 0) Then

            Dim EventMessage As Integer = MIDI_IN_Message(MIDI_IN_Message_ReadPointer)
            MIDI_IN_Message(MIDI_IN_Message_ReadPointer) = 0

            MIDI_IN_Message_ReadPointer += 1
            If MIDI_IN_Message_ReadPointer > 500 Then
                MIDI_IN_Message_ReadPointer = 0
            End If

            ' Check MIDI_IN Data
            If ((EventMessage And &HF0) = &H90) Then

                ' With the all-stop option on, a note-on that matches the configured note and
                ' channel stops channels 1 to 64 instead of going to MIDI_NOTE_ON; a matching
                ' note-on with velocity 0 does so too.
                If Preferences.chkMIDIAllStopActive.Checked = True Then

                    ' Subtracting the status value leaves the low nibble, which is the 0-based
                    ' channel.
                    MIDI_IN_Message_Channel = (EventMessage And &HFF) - &H90

                    MIDI_IN_Message_Note = (EventMessage >> 8) And &HFF
                    MIDI_IN_Message_Velocity = ((EventMessage >> 16) And &HFF)
                    If MIDI_IN_Message_Note = MIDIStopAllNote And MIDI_IN_Message_Channel = MIDIStopAllChannel Then

                        Audio.PanicStop(1, 64)

                    Else

                        MIDI_NOTE_ON(MIDI_IN_Message_Note, MIDI_IN_Message_Velocity, MIDI_IN_Message_Channel)

                    End If

                    SystemMessages.AddSystemMessage("MIDI Note on: " & CStr(MIDI_IN_Message_Note) & " Velocity: " & CStr(MIDI_IN_Message_Velocity) & " Channel: " & CStr(MIDI_IN_Message_Channel), "MIDI Monitor")

                Else

                    MIDI_IN_Message_Channel = (EventMessage And &HFF) - &H90

                    MIDI_IN_Message_Note = (EventMessage >> 8) And &HFF
                    MIDI_IN_Message_Velocity = ((EventMessage >> 16) And &HFF)

                    MIDI_NOTE_ON(MIDI_IN_Message_Note, MIDI_IN_Message_Velocity, MIDI_IN_Message_Channel)

                    SystemMessages.AddSystemMessage("MIDI Note on: " & CStr(MIDI_IN_Message_Note) & " Velocity: " & CStr(MIDI_IN_Message_Velocity) & " Channel: " & CStr(MIDI_IN_Message_Channel), "MIDI Monitor")

                End If

                ' Returning here skips the unprocessed-type report until a later tick.
                Exit Sub

            ElseIf ((EventMessage And &HF0) = &H80) Then


                MIDI_IN_Message_Channel = (EventMessage And &HFF) - &H80

                MIDI_IN_Message_Note = (EventMessage >> 8) And &HFF
                MIDI_IN_Message_Velocity = ((EventMessage >> 16) And &HFF)

                MIDI_NOTE_OFF(MIDI_IN_Message_Note, MIDI_IN_Message_Velocity, MIDI_IN_Message_Channel)

                SystemMessages.AddSystemMessage("MIDI Note off: " & CStr(MIDI_IN_Message_Note) & " Velocity: " & CStr(MIDI_IN_Message_Velocity) & " Channel: " & CStr(MIDI_IN_Message_Channel), "MIDI Monitor")

                Exit Sub

            ElseIf ((EventMessage And &HF0) = &HC0) Then


                MIDI_IN_Message_Channel = (EventMessage And &HFF) - &HC0

                ' Program change has a single data byte; the program number is 0 to 127 as sent.
                MIDI_IN_Message_Program = (EventMessage >> 8) And &HFF

                MIDI_PROGRAM_CHANGE_IN(MIDI_IN_Message_Program, MIDI_IN_Message_Channel)

                SystemMessages.AddSystemMessage("MIDI Program No.: " & CStr(MIDI_IN_Message_Program) & " Channel: " & CStr(MIDI_IN_Message_Channel), "MIDI Monitor")

                Exit Sub

            End If

        End If

        ' The type is reported only if the menu option is ticked, but it is reset either way, so
        ' each recorded type is reported at most once.
        If MIDI_Unprocessed_Type <> 0 Then

            If (SystemMessages.mnuShowUnprocessedEvents.Checked = True) Then

                SystemMessages.AddSystemMessage("Unprocessed MIDI Data: " & ReturnMIDIIdentifiers(MIDI_Unprocessed_Type), "MIDI Monitor")
            End If

            MIDI_Unprocessed_Type = 0

        End If

    End Sub

    ''' <summary>
    ''' Every 250 ms compares the current frame with the one stored on the previous tick. If nothing
    ''' changed and the stop-sounds option is on, each MTC-enabled channel that time code started
    ''' and that is playing gets PlayButtonPressed, the same call CheckMTCStartStopSignals makes at
    ''' a stop frame, unless it is already fading out.
    ''' </summary>
    Public Sub MIDIStopTimerTick(sender As Object, e As EventArgs)
        ' Check if MTC is not detecting any changes in TC, indicating that code-output is being stopped by the studio mixing desk
        ' and stop all MTC playbacks.
        ' Also Reset MTC Valid bits to reobtain sync after a TC gap.
        Dim channel As Int16

        If Preferences.chkMTCStopSounds.Checked = True And MTCTimeInFrames = MTCTimeInFrames_Old Then

            ' Reset so the first frame after time code resumes counts as a gap unless it is frame
            ' 0.
            MTCNextExpectedFrame = 0

            For channel = 1 To 64

                If Presets.Preset_TempBuffer.MTCEnabled(channel) = True Then
                    ' Only channels started by time code are touched, so channels started by hand
                    ' keep playing when the time code halts.
                    If FENNEVIA.ADJS_ChannelIsPlaying(channel) = True And MTCHasStartedChannel(channel) = True Then

                        If FENNEVIA.ADJS_ChannelIsFadingOut(channel) = False Then
                            Audio.PlayButtonPressed(channel)
                        End If
                        ' Cleared even for a channel that was fading out, so later passes leave it
                        ' alone.
                        MTCHasStartedChannel(channel) = False
                    End If

                End If

            Next channel

            ' Dropping both sync bits forces a full new piece 0 to piece 7 sequence before start
            ' and stop checks resume.
            MTC_Valid1 = False
            MTC_Valid2 = False

        End If
        ' Store the MTC Time in Frame for comparison in TimerTick
        MTCTimeInFrames_Old = MTCTimeInFrames
    End Sub

    ''' <summary>
    ''' Turns a status value into a readable label for the MIDI monitor; any value not listed, such
    ''' as &amp;HF1, returns the number followed by " Unknown Identifier". MidiMessageReceived
    ''' stores types masked with &amp;HF0, so on that path every system message is shown under the
    ''' &amp;HF0 label.
    ''' </summary>
    Public Function ReturnMIDIIdentifiers(type As Integer) As String
        Select Case type
            Case &H80
                Return "128 = Note Off"
            Case &H90
                Return "144 = Note On"
            Case &HA0
                Return "160 = Polyphonic Key Pressure (After-touch)"
            Case &HB0
                Return "176 = Controller"
            Case &HC0
                Return "192 = Program Change"
            Case &HD0
                Return "208 = Channel Pressure (After-touch)"
            Case &HE0
                Return "224 = Pitch Wheel"
            Case &HF0
                Return "240 = System Exclusive"
            Case &HF2
                Return "242 = Song Position Pointer"
            Case &HF3
                Return "243 = Song Select"
            Case &HF6
                Return "246 = Tune Request"
            Case &HF7
                Return "247 = End of Exclusive"
            Case &HF8
                Return "248 = Timing Clock"
            Case &HFA
                Return "250 = Start"
            Case &HFB
                Return "251 = Continue"
            Case &HFC
                Return "252 = Stop"
            Case &HFE
                Return "254 = Active Sensing"
            Case &HFF
                Return "255 = Reset"
            Case Else
                Return CStr(type) & " Unknown Identifier"
        End Select

    End Function

#Region "MIDI Routines"

    ''' <summary>
    ''' Restores the MIDI preferences from the current user's registry. The Midi key is created
    ''' first, so each GetValue returns its given default when a value is missing. Device names are
    ''' matched against combo box text, so a saved device that is no longer present leaves the
    ''' selection unchanged. The devices, MTC options and frame rate load before MidiInActive, so
    ''' Midi_In_Start uses them when it opens the port and computes FramesToMSec.
    ''' </summary>
    Private Sub ReadSettings_Midi()

        Dim CurItem As Boolean
        Dim MidiDevice As String
        Dim count As Integer

        ' Das Hauptverzeichnis anlegen

        My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Midi").Close()

        MidiDevice = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiInDevice", "-")

        For count = 0 To Preferences.cmbMidiInDevice.Items.Count - 1

            If Preferences.cmbMidiInDevice.Items(count).ToString = MidiDevice Then
                Preferences.cmbMidiInDevice.SelectedIndex = count
                ' Only a real device (an item past "-") enables the checkbox that turns MIDI in
                ' on.
                If count > 0 Then
                    Preferences.chkMidiInEnabled.Enabled = True
                End If
                Exit For
            End If

        Next count

        MidiDevice = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiOutDevice", "-")

        For count = 0 To Preferences.cmbMidiOutDevice.Items.Count - 1

            If Preferences.cmbMidiOutDevice.Items(count).ToString = MidiDevice Then
                Preferences.cmbMidiOutDevice.SelectedIndex = count
                If count > 0 Then
                    Preferences.chkMidiOutEnabled.Enabled = True
                End If
                Exit For
            End If

        Next count

        ' Der Schlüssel ist vorhanden, sonst lesen
        Preferences.chkMTCLoopPlayback.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCAdjustLoopTC", False)
        MTCLoopPlayback = Preferences.chkMTCLoopPlayback.Checked

        Preferences.chkMTCLatencyCompensation.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCLatencyCompensation", True)

        Preferences.chkMTCStopSounds.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCStopSounds", False)

        Preferences.chkMTCDetectGaps.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCDetectGaps", False)
        MTCDetectGaps = Preferences.chkMTCDetectGaps.Checked

        Preferences.chkMTCReaderActive.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCReaderActive", False)
        MTCActive = Preferences.chkMTCReaderActive.Checked

        MidiDevice = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCFrameRate", "25")
        ' The stored text, such as "25", becomes the frame rate and is also used to select the
        ' matching rate entry.
        MTCFrameRate = CByte(MidiDevice)

        For count = 0 To Preferences.cmbMTCFrameRate.Items.Count - 1

            If Preferences.cmbMTCFrameRate.Items(count).ToString = MidiDevice Then
                Preferences.cmbMTCFrameRate.SelectedIndex = count
                Exit For
            End If

        Next count

        CurItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiInActive", False)

        ' Opens the input at once if it was enabled when the settings were saved; this relies on
        ' the device selection and MTCActive read above.
        If CurItem = True Then
            Preferences.chkMidiInEnabled.Checked = True
            Midi_In_Start()
        End If

        CurItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiOutActive", False)

        If CurItem = True Then
            Preferences.chkMidiOutEnabled.Checked = True
            Midi_Out_Start()
        End If

        Preferences.updMidiPRGChannel.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiProgramChannel", 1))

        Preferences.chkReceivePRGChange.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "ReceiveMidiProgramChange", False)
        Preferences.chkSendPRGChange.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "SendMidiProgramChange", False)

        ' Text such as "+1" or "-2"; MIDI_NOTE_ON reads it through ConvertOctaveToMIDINote for
        ' every AutoSel note.
        Preferences.cmbMidiAutoSelOffset.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "AutoSelNoteOffset", "0")

        ' MIDI ALL STOP Note

        MidiDevice = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopNote", "C0 (0)")
        For count = 0 To Preferences.cmbMIDIAllStopNote.Items.Count - 1

            If Preferences.cmbMIDIAllStopNote.Items(count).ToString = MidiDevice Then
                Preferences.cmbMIDIAllStopNote.SelectedIndex = count
                Exit For
            End If

        Next count

        ' Parses the number in parentheses, so the default "C0 (0)" gives note 0.
        MIDIStopAllNote = ConvertNoteStringToByteValue(MidiDevice)

        ' MIDI All STOP Channel

        MidiDevice = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopChannel", "1")
        For count = 0 To Preferences.cmbMIDIAllStopChannel.Items.Count - 1

            If Preferences.cmbMIDIAllStopChannel.Items(count).ToString = MidiDevice Then
                Preferences.cmbMIDIAllStopChannel.SelectedIndex = count
                Exit For
            End If

        Next count

        ' Stored channels are 1 to 16; subtracting 1 matches the 0-based channel that
        ' MIDITimerTick decodes, so "10" becomes 9.
        MIDIStopAllChannel = CByte(Val(MidiDevice) - 1) ' 1 Channel more than in cmb

        ' MIDI ALL STOP
        Preferences.chkMIDIAllStopActive.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopActivate", False)

    End Sub

    ''' <summary>
    ''' Builds 128 names from note letter, octave and number in parentheses, counting up one
    ''' semitone at a time and stopping after note 127. With octoffset False the octaves start at 0,
    ''' so note 60 is "C5 (60)" and note 127 is "G10 (127)"; with True they start at -2, so note 60
    ''' is "C3 (60)" and note 127 is "G8 (127)".
    ''' </summary>
    Private Sub MakeMidiNoteStrings(octoffset As Boolean)

        Dim octave, semitone, notenumber As Integer

        Dim note(11) As String

        note(0) = "C"
        note(1) = "C#"
        note(2) = "D"
        note(3) = "D#"
        note(4) = "E"
        note(5) = "F"
        note(6) = "F#"
        note(7) = "G"
        note(8) = "G#"
        note(9) = "A"
        note(10) = "A#"
        note(11) = "B"

        notenumber = 0

        If octoffset = True Then
            octave = -2
        Else
            octave = 0
        End If

        ' The loop starts at the octave chosen above; the exit at 128 notes ends it before octave
        ' 10 is complete.
        For octave = octave To 10

            For semitone = 0 To 11

                MidiNoteString(notenumber) = note(semitone) & CStr(octave) & " (" & CStr(notenumber) & ")"
                notenumber += 1

                If notenumber = 128 Then
                    Exit Sub
                End If

            Next semitone

        Next octave
    End Sub


    ''' <summary>
    ''' Scans channels 1 to 64 for the first one with MIDI enabled, a matching input channel and a
    ''' note setting that accepts this note. That channel's play button is pressed for velocity
    ''' above 0 or released for velocity 0, and the sub returns. The note setting picks the mode:
    ''' 200 uses a per-note matrix, 210 picks a file from the channel's list by note number, 0 to
    ''' 127 needs the exact note, and other values such as 255 never match. Any runtime error ends
    ''' the sub without action.
    ''' </summary>
    Public Sub MIDI_NOTE_ON(midinote As Byte, velocity As Byte, midichannel As Byte) ' Schlägt alle Sounds mit derselben Midi-Note (und Midi-Channel)

        On Error GoTo Err_ExitSub

        Dim w As Int16

        For w = 1 To 64

            If Presets.Preset_TempBuffer.MidiEnabled(w) = True Then

                ' The preset stores channels 1 to 16, while midichannel is 0-based.
                If (Presets.Preset_TempBuffer.MidiInChannel(w) = (midichannel + 1)) Then

                    Select Case Presets.Preset_TempBuffer.MidiInNote(w)

                        Case 200

                            ' The matrix is a string with one character per note; a "1" at index
                            ' midinote means this note triggers the channel. A string shorter than
                            ' midinote + 1 raises an error, which ends the sub.
                            If Presets.Preset_TempBuffer.MidiInMatrix(w).Substring(midinote, 1) = "1" Then

                                If velocity > 0 Then

                                    PlayButtonPressed(w)

                                ElseIf velocity = 0 Then

                                    PlayButtonReleased(w)

                                End If

                                Exit Sub

                            End If


                        ' Midi Note AutoSel, in which case the midi in note value must be checked against the listbox items (files)
                        Case 210

                            ' Applies the octave shift from Preferences: with "+1" (12), incoming
                            ' note 48 becomes 60.
                            AutoSelOffsetResult = midinote + ConvertOctaveToMIDINote(Preferences.cmbMidiAutoSelOffset.Text)

                            If AutoSelOffsetResult < 0 Or AutoSelOffsetResult > 127 Then

                                SystemMessages.AddSystemMessage("Invalid AutoSel Offset Value: " & AutoSelOffsetResult.ToString, "MIDI Monitor")

                                Exit Sub

                            Else

                                midinote = CByte(AutoSelOffsetResult)

                                SystemMessages.AddSystemMessage("AutoSel Offset Value: " & AutoSelOffsetResult.ToString, "MIDI Monitor")

                                ' A note past the end of the channel's file list leaves this
                                ' channel and moves on to the next one.
                                If midinote > Presets.Preset_TempBuffer.ChannelFileListCount(w) - 1 Then
                                    Exit Select

                                End If

                            End If

                            ' Loads and selects the file only when the note picks a different list
                            ' entry, so a repeated note replays the sound already loaded; note 60
                            ' selects entry 60 of a list with at least 61 files.
                            If midinote <> Presets.Preset_TempBuffer.PathlistIndex(w) Then

                                Presets.Preset_TempBuffer.PathlistIndex(w) = midinote

                                Audio.LoadSound(w, Presets.Preset_TempBuffer.ChannelFileList_FilePath(w, midinote), False)

                                SfGridWrite.Select_Hosted_Soundlist_Entry(w, Presets.Preset_TempBuffer.PathlistIndex(w))

                                ' The sound list on the main form is only synced when this channel
                                ' is the one it shows.
                                If w = SelectedChannel Then

                                    MainForm.lstSounds.ClearSelected()
                                    MainForm.lstSounds.SetSelected(midinote, True)
                                    SoundList.SetVisibleEntry()

                                End If

                            End If

                            ' if note has velocity > 0 then
                            If velocity > 0 Then

                                PlayButtonPressed(w)

                            ElseIf velocity = 0 Then

                                PlayButtonReleased(w)

                            End If

                            Exit Sub

                        ' Exact-note mode; the Case range only screens the stored value, and the
                        ' comparison below decides.
                        Case 0 To 127

                            If Presets.Preset_TempBuffer.MidiInNote(w) = midinote Then

                                If velocity > 0 Then

                                    PlayButtonPressed(w)

                                ElseIf velocity = 0 Then

                                    PlayButtonReleased(w)

                                End If

                                Exit Sub

                            End If

                    End Select

                End If

            End If

        Next w

Err_ExitSub:

    End Sub

    ''' <summary>
    ''' Uses the same channel and mode matching as MIDI_NOTE_ON but only releases: in matrix mode
    ''' when the note's matrix character is "1", in AutoSel mode when the shifted note equals the
    ''' selected list entry, and in exact mode on the same note. The first matching channel ends the
    ''' scan, and an AutoSel result outside 0 to 127 ends it with no action.
    ''' </summary>
    Public Sub MIDI_NOTE_OFF(midinote As Byte, velocity As Byte, midichannel As Byte) ' Schaltet alle Sounds mit derselben Midi-Note (und Midi-Channel) aus

        On Error GoTo Err_ExitSub

        Dim w As Int16

        For w = 1 To 64

            If Presets.Preset_TempBuffer.MidiEnabled(w) = True Then

                ' if the note is released with the correct channel
                If Presets.Preset_TempBuffer.MidiInChannel(w) = (midichannel + 1) Then

                    Select Case Presets.Preset_TempBuffer.MidiInNote(w)

                        Case 200

                            If Presets.Preset_TempBuffer.MidiInMatrix(w).Substring(midinote, 1) = "1" Then

                                PlayButtonReleased(w)
                                Exit Sub

                            End If

                        Case 210

                            AutoSelOffsetResult = midinote + ConvertOctaveToMIDINote(Preferences.cmbMidiAutoSelOffset.Text)

                            If AutoSelOffsetResult < 0 Or AutoSelOffsetResult > 127 Then

                                Exit Sub

                            Else

                                midinote = CByte(AutoSelOffsetResult)

                            End If

                            If midinote = Presets.Preset_TempBuffer.PathlistIndex(w) Then

                                PlayButtonReleased(w)
                                Exit Sub

                            End If

                        Case 0 To 127

                            If Presets.Preset_TempBuffer.MidiInNote(w) = midinote Then

                                PlayButtonReleased(w)
                                Exit Sub

                            End If

                    End Select

                End If

            End If

        Next w

Err_ExitSub:

    End Sub

    ''' <summary>
    ''' Recalls a preset when receiving is enabled and the 0-based channel equals the 1-based
    ''' channel setting minus 1. The program number is used 1-based: program 3 selects list index 2
    ''' and recalls Preset(3) on channels 1 to 64, while program 0 or any number above the list
    ''' count is ignored.
    ''' </summary>
    Public Sub MIDI_PROGRAM_CHANGE_IN(program As Byte, channel As Byte)


        If Preferences.chkReceivePRGChange.Checked = True Then
            If channel = Preferences.updMidiPRGChannel.Value - 1 Then
                If (program > 0 And program <= MainForm.lstPresets.Items.Count) Then
                    MainForm.lstPresets.SelectedIndex = program - 1
                    Presets.Recall_Preset(Presets.Preset(program), 1, 64, False, False, True)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends a program change only when MIDI out is enabled, sending is enabled and the port is
    ''' open. The word packs status &amp;HC0 plus the 0-based channel in the low byte and the
    ''' program in the next byte: channel setting 1 and program 5 give &amp;H05C0.
    ''' </summary>
    Public Sub MIDI_PROGRAM_CHANGE_OUT(program As Byte)

        If Preferences.chkMidiOutEnabled.Checked = False Then
            Exit Sub
        End If

        If Preferences.chkSendPRGChange.Checked = False Then
            Exit Sub
        End If

        If MidiOutPort.DeviceHandle = 0 Then
            Exit Sub
        End If

        Dim channel As Byte

        channel = Convert.ToByte(Preferences.updMidiPRGChannel.Value - 1)

        MidiOutPort.SendMsg(&HC0 + channel Or CInt(program) << 8)

    End Sub

    ''' <summary>
    ''' Sends a program change without checking the preference boxes, needing only an open port.
    ''' Both arguments are taken 1-based and lowered by one: channel 2 and program 10 send
    ''' &amp;H09C1.
    ''' </summary>
    Public Sub MIDI_PROGRAM_CHANGE_OUT_EXT(channel As Byte, program As Byte)

        If MidiOutPort.DeviceHandle = 0 Then
            Exit Sub
        End If

        Dim midich, prog As Byte

        midich = channel - 1
        prog = program - 1

        MidiOutPort.SendMsg(&HC0 + midich Or CInt(prog) << 8)

    End Sub

    ''' <summary>
    ''' Sends a note-on with a fixed velocity of 127 (the &amp;H7F in bits 16 to 23) on the 1-based
    ''' midichannel; notes above 127 are dropped. Example: channel 1, note 60 gives &amp;H7F0090 Or
    ''' &amp;H3C00 = &amp;H7F3C90.
    ''' </summary>
    Public Sub MIDI_SEND_NOTE_ON(midinote As Byte, midichannel As Byte)

        If Preferences.chkMidiOutEnabled.Checked = False Then
            Exit Sub
        End If

        If MidiOutPort.DeviceHandle = 0 Then
            Exit Sub
        End If
        If midinote > 127 Then
            Exit Sub
        End If

        MidiOutPort.SendMsg(&H7F0090 + midichannel - 1 Or CInt(midinote) << 8)

    End Sub

    ''' <summary>
    ''' Note-off with a fixed release velocity of 64 (&amp;H40) on the 1-based midichannel; channel
    ''' 1, note 60 gives &amp;H403C80.
    ''' </summary>
    Public Sub MIDI_SEND_NOTE_OFF(midinote As Byte, midichannel As Byte)

        If Preferences.chkMidiOutEnabled.Checked = False Then
            Exit Sub
        End If

        If MidiOutPort.DeviceHandle = 0 Then
            Exit Sub
        End If
        If midinote > 127 Then
            Exit Sub
        End If

        MidiOutPort.SendMsg(&H400080 + midichannel - 1 Or CInt(midinote) << 8)

    End Sub

    ''' <summary>
    ''' Translates the grid text into the stored note code: "-" gives 255, which never matches,
    ''' "Matrix" gives 200, "AutoSel" gives 210, and other text is looked up in the grid's note
    ''' list, whose entry n is note n - 1. Text that is not found leaves the stored value unchanged.
    ''' </summary>
    Public Sub Set_Midi_In_Note(channel As Int16, value As String)

        Select Case value

            Case "-"

                Presets.Preset_TempBuffer.MidiInNote(channel) = 255

            Case "Matrix"

                Presets.Preset_TempBuffer.MidiInNote(channel) = 200

            Case "AutoSel"

                Presets.Preset_TempBuffer.MidiInNote(channel) = 210

            Case Else

                Dim n As Byte

                For n = 1 To 128

                    If SfGridSetup.SfGridMidiInNoteCollection(n) = value Then

                        Presets.Preset_TempBuffer.MidiInNote(channel) = n - 1
                        Exit For

                    End If

                Next n

        End Select


    End Sub

    ''' <summary>
    ''' Same translation for the output note, without an AutoSel option.
    ''' </summary>
    Public Sub Set_Midi_Out_Note(channel As Int16, value As String)

        Select Case value

            Case "-"

                Presets.Preset_TempBuffer.MidiOutNote(channel) = 255

            Case "Matrix"

                Presets.Preset_TempBuffer.MidiOutNote(channel) = 200

            Case Else

                Dim n As Byte

                For n = 1 To 128

                    If SfGridSetup.SfGridMidiOutNoteCollection(n) = value Then

                        Presets.Preset_TempBuffer.MidiOutNote(channel) = n - 1
                        Exit For

                    End If

                Next n

        End Select


    End Sub

    ''' <summary>
    ''' Val reads the leading number of the text, so "10" stores channel 10 and text without a
    ''' leading number stores 0.
    ''' </summary>
    Public Sub Set_Midi_In_Channel(channel As Int16, value As String)

        Presets.Preset_TempBuffer.MidiInChannel(channel) = CByte(Val(value))

    End Sub

    Public Sub Set_Midi_Out_Channel(channel As Int16, value As String)

        Presets.Preset_TempBuffer.MidiOutChannel(channel) = CByte(Val(value))

    End Sub

    ''' <summary>
    ''' Maps an octave offset string from "-5" to "+5" to semitones at 12 per octave; any other
    ''' text, including "1" without a plus sign, gives 0.
    ''' </summary>
    Private Function ConvertOctaveToMIDINote(octave As String) As Integer
        ' return midi note '

        Select Case octave

            Case "-5"

                Return -60

            Case "-4"

                Return -48

            Case "-3"

                Return -36

            Case "-2"

                Return -24

            Case "-1"

                Return -12

            Case "0"

                Return 0

            Case "+1"

                Return 12

            Case "+2"

                Return 24

            Case "+3"

                Return 36

            Case "+4"

                Return 48

            Case "+5"

                Return 60

            Case Else

                Return 0

        End Select

    End Function

    ''' <summary>
    ''' Decodes one quarter-frame data byte. Pieces 0 to 7 carry frames, seconds, minutes and hours
    ''' as low and high nibbles. The high-nibble pieces 1, 3, 5 and 7 add their field into
    ''' mtc_frames_added at the frame rate in effect before this sequence's piece 7. Piece 7 then
    ''' publishes the total plus 2 frames. Between full sequences, pieces 0 and 4 each run the start
    ''' and stop checks, and piece 4 first advances one frame. Example at 25 fps: 00:00:01:00 gives
    ''' 25 + 2 = 27, checked at piece 0, then 28 at piece 4.
    ''' </summary>
    Public Sub MIDI_MTC(mData1 As Byte)

        ' Determine the number of where each byte is stored in the last 4 bits of the TC message.
        ' Bytes 8bit 7-4 and bit 15-12 , 16bit 7-4, 24-4 and 32-4 have to be concatenated
        Select Case mData1

            Case 0 To &HF

                ' Frames Low Nibble
                MTC_Frame_Received_Time = Main.StopwatchTimer.ElapsedMilliseconds
                mtcFramesLowNibble = mData1

                ' Checks run only once both sync bits are set; the frame checked is the one
                ' published by the previous piece 7.
                If (MTC_Valid1 = True And MTC_Valid2 = True) Then
                    CheckMTCStartStopTimes(MTCTimeInFrames)
                End If
                MTC_Valid1 = True

            Case &H10 To &H1F

                ' Frames High Nibble
                mtcFramesHighNibble = (mData1 And &HF) * &H10
                ' Example: piece 0 value 8 and piece 1 value 1 give 16 + 8 = 24 frames; this
                ' assignment restarts mtc_frames_added for the sequence.
                mtcFrames = mtcFramesHighNibble + mtcFramesLowNibble
                mtc_frames_added = mtcFrames
            Case &H20 To &H2F

                ' Seconds Low Nibble
                mtcSecondsLowNibble = mData1 And &HF

            Case &H30 To &H3F

                ' Seconds High Nibble
                mtcSecondsHighNibble = (mData1 And &HF) * &H10
                mtcSeconds = mtcSecondsHighNibble + mtcSecondsLowNibble
                ' Seconds become frames at the current rate; 12 s at 25 fps adds 300.
                mtc_frames_added += mtcSeconds * MTCFrameRate

            Case &H40 To &H4F

                ' Minutes Low Nibble
                MTC_Frame_Received_Time = Main.StopwatchTimer.ElapsedMilliseconds
                mtcMinutesLowNibble = mData1 And &HF

                If (MTC_Valid1 = True And MTC_Valid2 = True) Then

                    ' Piece 4 arrives a frame after piece 0, so the position advances by one
                    ' between full updates.
                    MTCTimeInFrames += 1

                    CheckMTCStartStopTimes(MTCTimeInFrames)

                End If

            Case &H50 To &H5F

                ' Minutes High Nibble   '
                mtcMinutesHighNibble = (mData1 And &HF) * &H10
                mtcMinutes = mtcMinutesHighNibble + mtcMinutesLowNibble
                mtc_frames_added += mtcMinutes * 60 * MTCFrameRate

            Case &H60 To &H6F

                ' Hours Low Nibble  '
                mtcHoursLowNibble = mData1 And &HF

            Case &H70 To &H7F

                ' Hours High Nibble
                mtcHoursHighNibble = (mData1 And &H1) * &H10
                ' Only bit 0 of piece 7's nibble is an hour bit; bits 1 and 2 carry the frame rate
                ' decoded below.
                mtcHours = mtcHoursHighNibble + mtcHoursLowNibble
                mtc_frames_added += mtcHours * 3600 * MTCFrameRate

                ' The eight pieces take two frames to send, so the decoded time is two frames old
                ' by the time it is complete.
                MTCTimeInFrames = mtc_frames_added + 2

                ' MTC_Valid2 needs an earlier piece 0, so a sequence joined midway does not count
                ' as synced.
                If MTC_Valid1 = True Then

                    MTC_Valid2 = True

                End If
                ' Framerate Encoding Bits 2 and 1

                Select Case (mData1 And &H6)

                    Case 0

                        MTCFrameRate = 24

                    Case 2

                        MTCFrameRate = 25

                    ' Code 4 is the 30 fps drop-frame rate, counted here as plain 30.
                    Case 4

                        MTCFrameRate = 30

                    Case 6

                        MTCFrameRate = 30

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Called from MIDI_MTC for each published frame; it only sets flags, and the 40 ms timer acts
    ''' on them in CheckMTCStartStopSignals. Start and stop times are frame counts taken from the
    ''' preset.
    ''' </summary>
    Public Sub CheckMTCStartStopTimes(current_mtc_frame As Integer)
        ' Check each channel for a start or stop of a song
        ' Each 40msec set the start time reached/stop time reached arrays in ms which will be used to start / stop the channel in main

        If current_mtc_frame <> MTCNextExpectedFrame Then

            ' Any frame other than the previous one plus 1, such as a jump from 100 to 140 or a
            ' restart, marks a gap.
            MTCGapDetected = True

        End If
        MTCNextExpectedFrame = current_mtc_frame + 1

        Dim channel As Int16

        For channel = 1 To 64

            ' If Looped is enabled with Autoadjust MTC, set the MTC Start time reached flag if current frame is larger or equal to set frame
            ' This way late playbacks start instantaneously when the frame time is reached

            If MTCLoopPlayback = True And Presets.Preset_TempBuffer.Looped(channel) = True Then

                ' Start time reached
                If current_mtc_frame >= Presets.Preset_TempBuffer.MTCStartTime(channel) Then

                    ' In loop mode no stop flag is ever set, and a start frame that has already
                    ' passed still sets the start flag.
                    MTCStartTimeReached(channel) = True
                End If

            Else ' Set MTC Start time / stop time reached exactly on the correct frames

                ' Start time reached
                If Presets.Preset_TempBuffer.MTCStartTime(channel) = current_mtc_frame Then

                    ' Exact match only: if the time code skips a channel's start frame, its start
                    ' flag is not set.
                    MTCStartTimeReached(channel) = True
                End If

                ' Stop frame reached
                If Presets.Preset_TempBuffer.MTCStopTime(channel) = current_mtc_frame Then

                    MTCStopTimeReached(channel) = True

                End If

            End If

        Next channel

    End Sub

    ''' <summary>
    ''' Runs on every MIDITimerTick while MTC is active. It consumes the flags from
    ''' CheckMTCStartStopTimes for MTC-enabled channels only; flags of other channels stay set. A
    ''' start flag presses play only on a stopped channel and marks it as started by time code.
    ''' After a gap, playing channels past their start frame are realigned if looped, and channels
    ''' playing before their start frame get PlayButtonPressed and lose their started mark. A stop
    ''' flag presses the button only on a playing channel.
    ''' </summary>
    Public Sub CheckMTCStartStopSignals()
        ' Check if the start / stop flag is set by CheckMTCStartStopTime and start the channel if it is.
        Dim channel As Int16

        For channel = 1 To 64

            If Presets.Preset_TempBuffer.MTCEnabled(channel) = True Then

                If MTCStartTimeReached(channel) = True Then

                    MTCStartTimeReached(channel) = False

                    If FENNEVIA.ADJS_ChannelIsPlaying(channel) = False Then

                        Audio.PlayButtonPressed(channel)

                        If MTCLoopPlayback = True And Presets.Preset_TempBuffer.Looped(channel) = True Then
                            ' Looped channels jump to the loop position that matches the current
                            ' time code instead of playing from the beginning.
                            CalculateLoopAdjustment(channel)
                        End If
                        MTCHasStartedChannel(channel) = True
                    End If

                End If

                If MTCDetectGaps = True And MTCGapDetected = True And FENNEVIA.ADJS_ChannelIsPlaying(channel) = True And MTCTimeInFrames >= Presets.Preset_TempBuffer.MTCStartTime(channel) Then
                    If MTCLoopPlayback = True And Presets.Preset_TempBuffer.Looped(channel) = True Then
                        CalculateLoopAdjustment(channel)
                    End If


                ElseIf MTCDetectGaps = True And MTCGapDetected = True And FENNEVIA.ADJS_ChannelIsPlaying(channel) = True And MTCTimeInFrames < Presets.Preset_TempBuffer.MTCStartTime(channel) Then
                    Audio.PlayButtonPressed(channel)
                    MTCHasStartedChannel(channel) = False
                End If

                If MTCStopTimeReached(channel) = True Then

                    MTCStopTimeReached(channel) = False

                    If FENNEVIA.ADJS_ChannelIsPlaying(channel) = True Then

                        Audio.PlayButtonPressed(channel)

                    End If
                    MTCHasStartedChannel(channel) = False

                End If

            End If

        Next channel

        ' Cleared once per pass, so one pass over all channels handles a gap.
        MTCGapDetected = False '

    End Sub

    ''' <summary>
    ''' Positions a looped channel as if it had been looping since its MTC start time. The length of
    ''' one loop comes from the range, from the sample count, or else from
    ''' FENNEVIA.ADJS_GetSoundLengthMSec. Example at 40 ms per frame: start frame 250 is 10000 ms,
    ''' current frame 500 is 20000 ms and the loop is 4000 ms long; multiplier 2 gives a loop
    ''' beginning at 18000 ms, so the position is 2000 ms plus latency, range start and the time
    ''' since the last quarter frame arrived.
    ''' </summary>
    Public Sub CalculateLoopAdjustment(channel As Int16)
        ' Calculate loop startposition
        Dim vTotalSoundLength As Long = 0
        If Presets.Preset_TempBuffer.RangeEnabled(channel) = True Then
            ' Range bounds are combined with millisecond values below, so they are taken here as
            ' milliseconds.
            vTotalSoundLength = Presets.Preset_TempBuffer.RangeEnd(channel) - Presets.Preset_TempBuffer.RangeStart(channel)
        Else

            If Audio.WaveInfo(channel).NumberOfSamples > 0 Then

                vTotalSoundLength = ConvertSamplesToMSec(Audio.WaveInfo(channel).NumberOfSamples, Audio.WaveInfo(channel).SampleRate)

            Else

                vTotalSoundLength = FENNEVIA.ADJS_GetSoundLengthMSec(channel)

            End If

        End If

        Try

            Dim vLoopMultiplier As Long = 0
            Dim vMTCStartTimeMSec As Long = 0
            Dim vMTCStartTimeMSecInLoop As Long = 0
            Dim vCurrentMTCTimeMSec As Long = 0
            Dim rangestart As Integer

            ' Both times pass through FramesToMSec, so they are whole-frame milliseconds.
            vMTCStartTimeMSec = ConvertFramesToMSec(Presets.Preset_TempBuffer.MTCStartTime(channel))

            vCurrentMTCTimeMSec = ConvertFramesToMSec(MTCTimeInFrames)

            ' if range enabled set range start position

            If Presets.Preset_TempBuffer.RangeEnabled(channel) = True Then

                rangestart = Presets.Preset_TempBuffer.RangeStart(channel)

            Else

                rangestart = 0

            End If
            Dim time_recv_on_timer = MTC_Frame_Received_Time ' Get the time in ms when the MTC was received in the MainForm.MIDI_Timer class

            ' Steps through loop repetitions until one spans the current time. If the length is
            ' zero or the current time is before the start, no repetition matches and the search
            ' ends after 86400 steps with a status message.
            Do

                vMTCStartTimeMSecInLoop = vMTCStartTimeMSec + vTotalSoundLength * vLoopMultiplier

                If vMTCStartTimeMSecInLoop <= vCurrentMTCTimeMSec And (vMTCStartTimeMSecInLoop + vTotalSoundLength) > vCurrentMTCTimeMSec Then

                    ' Recalculate Length in MSec in case there is a cyclic fade in effect which will delay the playback
                    If Audio.WaveInfo(channel).NumberOfSamples > 0 And Presets.Preset_TempBuffer.RangeEnabled(channel) = False Then
                        ' Recomputes the loop offset from the total samples times the multiplier
                        ' in one conversion, so per-loop millisecond rounding is not multiplied;
                        ' from here vTotalSoundLength holds this offset, not the length of one
                        ' loop.
                        vTotalSoundLength = ConvertSamplesToMSec((Audio.WaveInfo(channel).NumberOfSamples * vLoopMultiplier), Audio.WaveInfo(channel).SampleRate)
                        vMTCStartTimeMSecInLoop = vMTCStartTimeMSec + vTotalSoundLength
                    End If

                    Dim vNewLoopCurPositionMSec As UInt32 = CUInt((vCurrentMTCTimeMSec - vMTCStartTimeMSecInLoop) + Audio.AudioDeviceLatencyMSec + rangestart)

                    ' Adds the time since the last piece 0 or 4 arrived, so the position reflects
                    ' the moment of the call rather than the moment the frame was decoded.
                    Dim delay_since_mtc As Long = Main.StopwatchTimer.ElapsedMilliseconds - time_recv_on_timer

                    FENNEVIA.ADJS_SetPlaybackPositionMSec(channel, (vNewLoopCurPositionMSec + delay_since_mtc))

                    Exit Sub

                End If

                vLoopMultiplier += 1

            Loop Until vLoopMultiplier > 86400

            If UILanguage = "english" Then

                MainForm.stbStatus.Text = "CalculateLoopAdjustment: Error while calculating loop start! [Loop Multiplier exceeded!]"

            End If

            If UILanguage = "deutsch" Then

                MainForm.stbStatus.Text = "CalculateLoopAdjustment: Fehler beim errechnen des Loop Startpunktes! [Loop Multiplier überschritten!]"

            End If

        Catch ex As Exception

            ' Any exception, such as an overflow in the UInt32 conversion, restarts the channel
            ' from position 0.
            FENNEVIA.ADJS_SetPlaybackPositionMSec(channel, 0)

            If UILanguage = "english" Then

                MainForm.stbStatus.Text = "CalculateLoopAdjustment: Error while calculating loop start! [" & ex.Message & "]"

            End If

            If UILanguage = "deutsch" Then

                MainForm.stbStatus.Text = "CalculateLoopAdjustment: Fehler beim errechnen des Loop Startpunktes! [" & ex.Message & "]"

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Splits a frame count into hours, minutes, seconds and frames at the current MTCFrameRate,
    ''' each as two digits. Example at 25 fps: 1553 frames gives 0 h, 1553 / 1500 = 1 min, and the
    ''' remaining 53 give 2 s and 3 frames, "00:01:02:03". An error, such as a frame rate of 0,
    ''' returns "00:00:00:00".
    ''' </summary>
    Public Function ConvertFramesToTimeString(frames As Integer) As String
        Dim vHours As Integer
        Dim vMinutes As Integer
        Dim vSeconds As Integer
        Dim vFrames As Integer
        Dim vFramesOfSec As Integer
        Dim vFramesOfMin As Integer
        Dim vFramesOfHour As Integer
        Dim value As Integer
        Dim framesText As String
        Dim secondsText As String
        Dim minutesText As String
        Dim hoursText As String

        vFramesOfHour = MTCFrameRate * 3600

        vFramesOfMin = MTCFrameRate * 60

        vFramesOfSec = MTCFrameRate

        On Error GoTo ErrHandler

        value = frames

        ' Int floors the Double quotient, so partial units are dropped, not rounded.
        vHours = Int(value / vFramesOfHour)

        value = frames - (vHours * vFramesOfHour)

        vMinutes = Int(value / vFramesOfMin)

        value = frames - (vHours * vFramesOfHour)
        value = value - (vMinutes * vFramesOfMin)

        vSeconds = Int(value / vFramesOfSec)

        value = frames - (vHours * vFramesOfHour)
        value = value - (vMinutes * vFramesOfMin)
        value = value - (vSeconds * vFramesOfSec)

        vFrames = value

        framesText = Format(vFrames, "00")

        secondsText = Format(vSeconds, "00")

        minutesText = Format(vMinutes, "00")

        hoursText = Format(vHours, "00")

        ConvertFramesToTimeString = hoursText & ":" & minutesText & ":" & secondsText & ":" & framesText

        Exit Function

ErrHandler:

        ConvertFramesToTimeString = "00:00:00:00"

    End Function

    ''' <summary>
    ''' Reads a fixed "hh:mm:ss:ff" layout by character position and converts it at the current
    ''' frame rate: "00:01:02:03" at 25 fps gives 3 + 50 + 1500 = 1553. A shorter or non-numeric
    ''' string returns 0.
    ''' </summary>
    Public Function ConvertTimeStringToFrames(timestring As String) As Integer

        Dim vHours As Integer
        Dim vMinutes As Integer
        Dim vSeconds As Integer
        Dim vFrames As Integer

        On Error GoTo ErrHandler

        vFrames = CInt(timestring.Substring(9, 2))

        vSeconds = CInt(timestring.Substring(6, 2)) * MTCFrameRate

        vMinutes = CInt(timestring.Substring(3, 2)) * (MTCFrameRate * 60)

        vHours = CInt(timestring.Substring(0, 2)) * (CInt(MTCFrameRate) * 3600)

        Return vFrames + vSeconds + vMinutes + vHours

ErrHandler:

        Return 0

    End Function

    ''' <summary>
    ''' Uses the whole-millisecond frame length from Midi_In_Start: 250 frames at 40 ms give 10000
    ''' ms. Until MIDI in has started, FramesToMSec is 0 and every result is 0.
    ''' </summary>
    Public Function ConvertFramesToMSec(frames As Integer) As Integer
        ConvertFramesToMSec = FramesToMSec * frames
    End Function

    ''' <summary>
    ''' 441000 samples at 44100 Hz give 10000 ms; a sample rate of 0 makes the conversion throw, and
    ''' 0 is returned.
    ''' </summary>
    Public Function ConvertSamplesToMSec(samples As Long, samplerate As Long) As Integer
        ConvertSamplesToMSec = 0
        Try
            ConvertSamplesToMSec = CInt((samples / samplerate) * 1000)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Moves a channel's start frame up (state True) or down by steps, wraps it within one day of
    ''' frames, and writes it to the preset and the grid. The day length is 23:59:59:00 plus one
    ''' second, 2160000 frames at 25 fps, so stepping down 20 from frame 10 gives 2159990. Only one
    ''' wrap is applied, so steps must stay below one day for the result to land in range.
    ''' </summary>
    Public Sub Inc_Dec_MTC_Start(channel As Int16, state As Boolean, steps As Integer)

        Dim retval As Integer = 0

        Dim mtc_start_time As Integer = Presets.Preset_TempBuffer.MTCStartTime(channel)
        Dim mtc_end_time As Integer = ConvertTimeStringToFrames("23:59:59:00") + MTCFrameRate

        Select Case state

            Case False

                retval = mtc_start_time - steps

            Case True

                retval = mtc_start_time + steps

        End Select

        If retval >= mtc_end_time Then
            retval -= mtc_end_time
        End If
        If retval < 0 Then
            retval += mtc_end_time
        End If

        Presets.Preset_TempBuffer.MTCStartTime(channel) = retval
        SfGridWrite.Set_MTCStartTime(channel, retval)

    End Sub

    ''' <summary>
    ''' Same stepping and one-day wrap as Inc_Dec_MTC_Start, applied to the stop frame.
    ''' </summary>
    Public Sub Inc_Dec_MTC_Stop(channel As Int16, state As Boolean, steps As Integer)

        Dim retval As Integer = 0

        Dim mtc_stop_time As Integer = Presets.Preset_TempBuffer.MTCStopTime(channel)
        Dim mtc_end_time As Integer = ConvertTimeStringToFrames("23:59:59:00") + MTCFrameRate

        Select Case state

            Case False

                retval = mtc_stop_time - steps

            Case True

                retval = mtc_stop_time + steps

        End Select

        If retval >= mtc_end_time Then
            retval -= mtc_end_time
        End If
        If retval < 0 Then
            retval += mtc_end_time
        End If

        Presets.Preset_TempBuffer.MTCStopTime(channel) = retval
        SfGridWrite.Set_MTCStopTime(channel, retval)
    End Sub

    ''' <summary>
    ''' Same naming as MakeMidiNoteStrings, written to CueListMidiNoteString; CueList_Midi_Out_Note
    ''' can only find text built by the same octave setting.
    ''' </summary>
    Public Sub MakeCueListMidiNoteStrings(octoffset As Boolean)

        Dim octave, semitone, notenumber As Integer

        Dim note(11) As String

        note(0) = "C"
        note(1) = "C#"
        note(2) = "D"
        note(3) = "D#"
        note(4) = "E"
        note(5) = "F"
        note(6) = "F#"
        note(7) = "G"
        note(8) = "G#"
        note(9) = "A"
        note(10) = "A#"
        note(11) = "B"

        notenumber = 0

        If octoffset = True Then
            octave = -2
        Else
            octave = 0
        End If

        For octave = octave To 10

            For semitone = 0 To 11

                CueListMidiNoteString(notenumber) = note(semitone) & CStr(octave) & " (" & CStr(notenumber) & ")"
                notenumber += 1

                If notenumber = 128 Then
                    Exit Sub
                End If

            Next semitone

        Next octave
    End Sub

    ''' <summary>
    ''' Reverse lookup of a cue list note name; unknown text returns 0, the same as note 0.
    ''' </summary>
    Public Function CueList_Midi_Out_Note(midinote As String) As Byte

        Dim count As Byte

        For count = 0 To 127

            If CueListMidiNoteString(count) = midinote Then

                Return count

            End If

        Next count

        Return 0

    End Function

    ''' <summary>
    ''' Writes the cue list names and appends the same 128 names to the all-stop note combo box.
    ''' Items are added without clearing, so each call appends another 128 entries.
    ''' </summary>
    Public Sub MakePreferencesMidiNoteStrings(octoffset As Boolean)

        Dim octave, semitone, notenumber As Integer

        Dim note(11) As String

        note(0) = "C"
        note(1) = "C#"
        note(2) = "D"
        note(3) = "D#"
        note(4) = "E"
        note(5) = "F"
        note(6) = "F#"
        note(7) = "G"
        note(8) = "G#"
        note(9) = "A"
        note(10) = "A#"
        note(11) = "B"

        notenumber = 0

        If octoffset = True Then
            octave = -2
        Else
            octave = 0
        End If

        For octave = octave To 10

            For semitone = 0 To 11

                CueListMidiNoteString(notenumber) = note(semitone) & CStr(octave) & " (" & CStr(notenumber) & ")"
                Preferences.cmbMIDIAllStopNote.Items.Add(note(semitone) & CStr(octave) & " (" & CStr(notenumber) & ")")
                notenumber += 1

                If notenumber = 128 Then
                    Exit Sub
                End If

            Next semitone

        Next octave
    End Sub

    ''' <summary>
    ''' Returns the number between the first "(" and the first ")": "C#1 (13)" gives 13. Text
    ''' without both parentheses, or with a number above 255, raises an exception.
    ''' </summary>
    Public Function ConvertNoteStringToByteValue(note As String) As Byte

        Dim c1 As Integer = note.IndexOf("(")
        Dim c2 As Integer = note.IndexOf(")")

        Dim result As Byte = CByte(note.Substring(c1 + 1, c2 - c1 - 1))

        Return result

    End Function

#End Region

End Module
