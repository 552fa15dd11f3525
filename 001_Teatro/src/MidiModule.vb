' Wraps the Windows multimedia MIDI functions in winmm.dll for three jobs: receiving short
' messages from an input port, sending short messages to an output port, and playing timed event
' buffers through a MIDI stream. MIDI_API holds the raw declarations, and the port classes build
' on them. Each port class stores the native handle from Open in DeviceHandle and passes it to
' every later call, and Close resets it to zero so that guarded calls do nothing. The input and
' stream classes register a callback delegate that turns driver notifications into the
' MidiMsgArrived and MidiHdrDone events. A stream buffer goes through prepare, queue, restart,
' done by MhdrID, then unprepare.
Imports System.Runtime.InteropServices

Module MIDIModule

    ''' <summary>
    ''' Callback-type flags for the CallbackFlags argument of the open calls: CALLBACK_FUNCTION
    ''' tells winmm that the callback argument is a function, and CALLBACK_NULL asks for no
    ''' notifications.
    ''' </summary>
    Public Const CALLBACK_FUNCTION As Integer = 196608
    Public Const CALLBACK_NULL As Integer = 0

    ''' <summary>
    ''' Event types for a stream event; they occupy the high byte of THREEBYTE_MIDIEVENT.Message,
    ''' with the event data in the low 24 bits.
    ''' </summary>
    Public Const MEVT_SHORTMSG As Integer = 0
    Public Const MEVT_TEMPO As Integer = 1
    Public Const MEVT_NOP As Integer = 2

    ''' <summary>
    ''' Message kinds passed as MidiMsg to the stream callback; only MOM_DONE, sent when the driver
    ''' has finished with a queued buffer, is acted on.
    ''' </summary>
    Public Const MOM_OPEN As Integer = 967 'MIDI Callbacks
    Public Const MOM_CLOSE As Integer = 968
    Public Const MOM_DONE As Integer = 969

    ''' <summary>
    ''' Bit flags found in MIDIHDR.Flags; each is a distinct power of two, so test one with (Flags
    ''' And MHDR_DONE) &lt;&gt; 0.
    ''' </summary>
    Public Const MHDR_DONE As Integer = 1
    Public Const MHDR_PREPARED As Integer = 2
    Public Const MHDR_INQUEUE As Integer = 4
    Public Const MHDR_ISSTRM As Integer = 8

    Public Class MIDI_API

        ''' <summary>
        ''' Declare Auto picks the ANSI or Unicode entry point, matching CharSet.Auto on the caps
        ''' structures so the Label text is marshalled with the same width.
        ''' </summary>
        Public Declare Auto Function midiInGetNumDevs Lib "winmm.dll" Alias "midiInGetNumDevs" () As Integer
        Public Declare Auto Function midiInGetDevCaps Lib "winmm.dll" Alias "midiInGetDevCaps" (ByVal DeviceID As Integer, ByRef DevCaps As MIDIINCAPS, ByVal Size As Integer) As Integer
        Public Declare Auto Function midiInOpen Lib "winmm.dll" Alias "midiInOpen" (ByRef DeviceHandle As Integer, ByVal DeviceID As Integer, ByVal CallbackPtr As System.Delegate, ByVal Instance As Integer, ByVal CallbackFlags As Integer) As Integer
        Public Declare Auto Function midiInClose Lib "winmm.dll" Alias "midiInClose" (ByVal DeviceHandle As Integer) As Integer
        Public Declare Auto Function midiInStart Lib "winmm.dll" Alias "midiInStart" (ByVal DeviceHandle As Integer) As Integer
        Public Declare Auto Function midiInStop Lib "winmm.dll" Alias "midiInStop" (ByVal DeviceHandle As Integer) As Integer
        Public Declare Auto Function midiOutGetNumDevs Lib "winmm.dll" Alias "midiOutGetNumDevs" () As Integer
        Public Declare Auto Function midiOutGetDevCaps Lib "winmm.dll" Alias "midiOutGetDevCaps" (ByVal DeviceID As Integer, ByRef DevCaps As MIDIOUTCAPS, ByVal Size As Integer) As Integer
        Public Declare Auto Function midiOutOpen Lib "winmm.dll" Alias "midiOutOpen" (ByRef DeviceHandle As Integer, ByVal DeviceID As Integer, ByVal cbfunc As Integer, ByVal cbdata As Integer, ByVal cboptions As Integer) As Integer
        Public Declare Auto Function midiOutClose Lib "winmm.dll" Alias "midiOutClose" (ByVal DeviceHandle As Integer) As Integer
        Public Declare Auto Function midiOutShortMsg Lib "winmm.dll" Alias "midiOutShortMsg" (ByVal DeviceHandle As Integer, ByVal msg As Integer) As Integer
        Public Declare Auto Function midiStreamOpen Lib "winmm.dll" Alias "midiStreamOpen" (ByRef StreamHandle As Integer, ByRef DeviceID As Integer, ByVal cMidi As Integer, ByVal CallbackPtr As System.Delegate, ByVal Instance As Integer, ByVal CallbackFlags As Integer) As Integer
        Public Declare Auto Function midiStreamClose Lib "winmm.dll" Alias "midiStreamClose" (ByVal StreamHandle As Integer) As Integer
        Public Declare Auto Function midiStreamOut Lib "winmm.dll" Alias "midiStreamOut" (ByVal StreamHandle As Integer, ByRef Hdr As MIDIHDR, ByVal size As Integer) As Integer
        Public Declare Auto Function midiStreamPause Lib "winmm.dll" Alias "midiStreamPause" (ByVal StreamHandle As Integer) As Integer
        Public Declare Auto Function midiStreamRestart Lib "winmm.dll" Alias "midiStreamRestart" (ByVal StreamHandle As Integer) As Integer
        Public Declare Auto Function midiStreamStop Lib "winmm.dll" Alias "midiStreamStop" (ByVal StreamHandle As Integer) As Integer
        Public Declare Auto Function midiOutPrepareHeader Lib "winmm.dll" Alias "midiOutPrepareHeader" (ByVal Handle As Integer, ByRef Hdr As MIDIHDR, ByVal Size As Integer) As Integer
        Public Declare Auto Function midiOutUnprepareHeader Lib "winmm.dll" Alias "midiOutUnprepareHeader" (ByVal Handle As Integer, ByRef Hdr As MIDIHDR, ByVal Size As Integer) As Integer
        Public Declare Auto Function midiInGetErrorText Lib "winmm.dll" Alias "midiInGetErrorText" (ByVal ErrorCode As Integer, ByVal Text As System.Text.StringBuilder, ByVal TextLength As Integer) As Integer
        Public Declare Auto Function midiOutGetErrorText Lib "winmm.dll" Alias "midiOutGetErrorText" (ByVal ErrorCode As Integer, ByVal Text As System.Text.StringBuilder, ByVal TextLength As Integer) As Integer

        ''' <summary>
        ''' Device IDs valid for Open run from 0 to this count minus one; a count of 0 means no port
        ''' can be opened.
        ''' </summary>
        Public Shared Function NumInDevices() As Integer
            Return midiInGetNumDevs()
        End Function

        Public Shared Function NumOutDevices() As Integer
            Return midiOutGetNumDevs()
        End Function

    End Class

    Public Class MidiInputPortType

        ''' <summary>
        ''' Signature that winmm calls for input notifications; for incoming data, Param1 carries
        ''' the packed message and Param2 the timestamp in milliseconds since StartRecording.
        ''' </summary>
        Private Delegate Sub CallbackPtr(ByVal DeviceHandle As Integer, ByVal MidiMsg As Integer, ByVal Instance As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer)
        Public Event MidiMsgArrived(ByVal msg As Integer, ByVal timestamp As Integer)
        Public Info As MIDIINCAPS
        Public DeviceHandle As Integer
        ''' <summary>
        ''' Held in a field so the delegate stays reachable for the object's lifetime, because winmm
        ''' keeps only a native pointer to it and calls it after Open returns.
        ''' </summary>
        Private CallbackProcedurePtr As CallbackPtr = AddressOf CallbackProcedure

        ''' <summary>
        ''' Fills Info with the device capabilities before opening, and returns midiInOpen's result:
        ''' 0 on success, otherwise a code that GetErrorText can describe.
        ''' </summary>
        Public Function Open(ByVal DeviceID As Integer) As Integer
            MIDI_API.midiInGetDevCaps(DeviceID, Info, Marshal.SizeOf(Info))
            Return MIDI_API.midiInOpen(DeviceHandle, DeviceID, CallbackProcedurePtr, 0, CALLBACK_FUNCTION)
        End Function

        ''' <summary>
        ''' Zeroing the handle lets Close run twice and makes StopRecording skip the native call
        ''' afterwards.
        ''' </summary>
        Public Sub Close()
            If DeviceHandle <> 0 Then MIDI_API.midiInClose(DeviceHandle)
            DeviceHandle = 0
        End Sub

        ''' <summary>
        ''' Messages reach MidiMsgArrived only between this call and StopRecording.
        ''' </summary>
        Public Sub StartRecording()
            MIDI_API.midiInStart(DeviceHandle)
        End Sub

        Public Sub StopRecording()
            If DeviceHandle <> 0 Then MIDI_API.midiInStop(DeviceHandle)
        End Sub

        ''' <summary>
        ''' Every notification, whatever its MidiMsg kind, is forwarded with Param1 as msg and
        ''' Param2 as timestamp; handlers run on the driver's callback thread, not the thread that
        ''' called Open.
        ''' </summary>
        Private Sub CallbackProcedure(ByVal DeviceHandle As Integer, ByVal MidiMsg As Integer, ByVal Instance As Integer, ByVal Param1 As Integer, ByVal Param2 As Integer)
            RaiseEvent MidiMsgArrived(Param1, Param2)
        End Sub

        Public Function GetErrorText(ByVal ErrorCode As Integer) As String
            ' The buffer holds 128 characters; longer text is cut to fit.
            Dim Text As New System.Text.StringBuilder(128)
            MIDI_API.midiInGetErrorText(ErrorCode, Text, 128)
            Return Text.ToString()
        End Function

    End Class

    Public Class MIDIOutputPortType

        Public Info As MIDIOUTCAPS
        Public DeviceHandle As Integer
        ''' <summary>
        ''' Opened without a callback, so sending gets no notifications and the only feedback is
        ''' each call's return code.
        ''' </summary>
        Public Function Open(ByVal DeviceId As Integer) As Integer
            MIDI_API.midiOutGetDevCaps(DeviceId, Info, Marshal.SizeOf(Info))
            Return MIDI_API.midiOutOpen(DeviceHandle, DeviceId, 0, 0, CALLBACK_NULL)
        End Function

        Public Sub Close()
            If DeviceHandle <> 0 Then MIDI_API.midiOutClose(DeviceHandle)
            DeviceHandle = 0
        End Sub

        ''' <summary>
        ''' msg packs a short message low byte first: status, then the first data byte, then the
        ''' second. For example, note-on for channel 1, note 60, velocity 100 is &amp;H90 Or (60
        ''' &lt;&lt; 8) Or (100 &lt;&lt; 16) = &amp;H643C90. The call is skipped once the port is
        ''' closed.
        ''' </summary>
        Public Sub SendMsg(ByVal msg As Integer)
            If DeviceHandle <> 0 Then MIDI_API.midiOutShortMsg(DeviceHandle, msg)
        End Sub

        Public Function GetErrorText(ByVal ErrorCode As Integer) As String
            Dim Text As New System.Text.StringBuilder(128)
            MIDI_API.midiOutGetErrorText(ErrorCode, Text, 128)
            Return Text.ToString()
        End Function

    End Class

    Public Class MIDIOutputStreamType

        Public Info As MIDIOUTCAPS
        Public DeviceHandle As Integer = 0
        Private Delegate Sub CallbackPtr(ByVal DeviceHandle As Integer, ByVal MidiMsg As Integer, ByVal Instance As Integer, ByRef MHdr As MIDIHDR, ByVal Param2 As Integer)
        Public Event MidiHdrDone(ByVal MhdrID As Integer)
        ''' <summary>
        ''' Kept in a field for the same reason as on the input port: winmm calls it for as long as
        ''' the stream is open.
        ''' </summary>
        Private CallbackProcedurePtr As CallbackPtr = AddressOf CallbackProcedure

        Public Function Open(ByVal DeviceId As Integer) As Integer
            MIDI_API.midiOutGetDevCaps(DeviceId, Info, System.Runtime.InteropServices.Marshal.SizeOf(Info))
            ' The 1 is the device count cMidi. A newly opened stream is paused, so RestartStream
            ' is needed before queued buffers play.
            Return MIDI_API.midiStreamOpen(DeviceHandle, DeviceId, 1, CallbackProcedurePtr, 0, CALLBACK_FUNCTION)
        End Function

        Public Sub Close()
            If DeviceHandle <> 0 Then MIDI_API.midiStreamClose(DeviceHandle)
            DeviceHandle = 0
        End Sub

        ''' <summary>
        ''' A header must be prepared on this handle before it is passed to OutputEvents.
        ''' </summary>
        Public Function PrepareHeader(ByRef data As MIDIHDR) As Integer
            Return MIDI_API.midiOutPrepareHeader(DeviceHandle, data, System.Runtime.InteropServices.Marshal.SizeOf(data))
        End Function

        ''' <summary>
        ''' Queues the buffer at DataPtr; BytesRecorded, not BufferLength, gives how many bytes of
        ''' events are played.
        ''' </summary>
        Public Function OutputEvents(ByRef data As MIDIHDR) As Integer
            Return MIDI_API.midiStreamOut(DeviceHandle, data, System.Runtime.InteropServices.Marshal.SizeOf(data))
        End Function

        ''' <summary>
        ''' Call this only after MidiHdrDone reports this header; unpreparing a header that is still
        ''' queued returns an error code.
        ''' </summary>
        Public Function UnPrepareHeader(ByRef data As MIDIHDR) As Integer
            Return MIDI_API.midiOutUnprepareHeader(DeviceHandle, data, System.Runtime.InteropServices.Marshal.SizeOf(data))
        End Function

        Public Sub RestartStream()
            MIDI_API.midiStreamRestart(DeviceHandle)
        End Sub

        ''' <summary>
        ''' Stops playback and hands buffers that are still queued back as done, so MidiHdrDone can
        ''' fire for them.
        ''' </summary>
        Public Sub StopStream()
            If DeviceHandle <> 0 Then MIDI_API.midiStreamStop(DeviceHandle)
        End Sub

        Public Sub SendMsg(ByVal msg As Integer)
            If DeviceHandle <> 0 Then MIDI_API.midiOutShortMsg(DeviceHandle, msg)
        End Sub

        Private Sub CallbackProcedure(ByVal DeviceHandle As Integer,
                                      ByVal MidiMsg As Integer,
                                      ByVal Instance As Integer,
                                      ByRef MHdr As MIDIHDR,
                                      ByVal Param2 As Integer)
            ' MOM_OPEN and MOM_CLOSE are accepted without action. Only MOM_DONE raises an event,
            ' carrying the MhdrID the caller stored in the header so that several queued buffers
            ' can be told apart.
            Select Case MidiMsg
                Case MOM_OPEN
                Case MOM_DONE
                    RaiseEvent MidiHdrDone(MHdr.MhdrID)
                Case MOM_CLOSE
            End Select
        End Sub

        Public Function GetErrorText(ByVal ErrorCode As Integer) As String
            Dim Text As New System.Text.StringBuilder(128)
            MIDI_API.midiOutGetErrorText(ErrorCode, Text, 128)
            Return Text.ToString()
        End Function

    End Class

#Region "Midi API Structs"

    ''' <summary>
    ''' Layout follows the native output-capabilities record field for field; Label is a fixed
    ''' 32-character inline string, and Support holds capability bits.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure MIDIOUTCAPS
        Public ManufacturerID As Short
        Public ProductID As Short
        Public DriverVersion As Integer
        <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public Label As String
        Public Technology As Short
        Public Voices As Short
        Public Notes As Short
        Public ChannelMask As Short
        Public Support As Integer
    End Structure

    ''' <summary>
    ''' Input counterpart of MIDIOUTCAPS, with no technology, voice, note or channel fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure MIDIINCAPS
        Public ManufacturerID As Short
        Public ProductID As Short
        Public DriverVersion As Integer
        <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public Label As String
        Public Support As Integer
    End Structure

    ''' <summary>
    ''' One 12-byte stream event. DeltaTime is ticks since the previous event, and Message holds the
    ''' MEVT type in its high byte. For example, a tempo event of 500000 microseconds per quarter
    ''' note is (MEVT_TEMPO &lt;&lt; 24) Or 500000.
    ''' </summary>
    Public Structure THREEBYTE_MIDIEVENT
        Public DeltaTime As Integer
        Public StreamID As Integer
        Public Message As Integer
    End Structure

    ''' <summary>
    ''' Buffer descriptor shared with the driver: DataPtr points to the packed events, BufferLength
    ''' is their size in bytes, MhdrID is a caller tag returned by MidiHdrDone, and Flags receives
    ''' the MHDR bits.
    ''' </summary>
    Public Structure MIDIHDR
        Public DataPtr As IntPtr
        Public BufferLength As Integer
        Public BytesRecorded As Integer
        Public MhdrID As Integer
        Public Flags As Integer
        Public Reserved1 As Integer
        Public Reserved2 As Integer
        Public CallbackOffset As Integer
        Public Reserved3a As Integer
        Public Reserved3b As Integer
        Public Reserved3c As Integer
        Public Reserved3d As Integer
        Public Reserved3e As Integer
        Public Reserved3f As Integer
        Public Reserved3g As Integer
        Public Reserved3h As Integer
    End Structure

#End Region

End Module
