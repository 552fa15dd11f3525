Imports System.Reflection
Imports Teatro

''' <summary>
''' Helpers the test classes share: the program's forms and channel buffer, test sounds, waiting
''' on the program's timers, the last message box and raising a control's protected event handler.
''' Like the program itself they are used on the program thread (see ProgramThread).
''' </summary>
Friend Module TestProgram

    Public ReadOnly Property Forms As Global.Teatro.My.MyProject.MyForms
        Get
            Return Global.Teatro.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property Form As MainForm
        Get
            Return Forms.MainForm
        End Get
    End Property

    Public ReadOnly Property Prefs As Preferences
        Get
            Return Forms.Preferences
        End Get
    End Property

    ''' <summary>The selected preset's channel settings, as the channel grid shows them.</summary>
    Public ReadOnly Property Buffer As ClassPreset
        Get
            Return Presets.Preset_TempBuffer
        End Get
    End Property

    ''' <summary>Writes a 16-bit mono WAV of ms milliseconds at rate Hz to path: silence for silentMs, then a tone. Returns path.</summary>
    Public Function WriteWav(path As String, ms As Integer, Optional silentMs As Integer = 0, Optional rate As Integer = 8000) As String
        Dim samples = rate * ms \ 1000, silent = rate * silentMs \ 1000
        Using w As New BinaryWriter(File.Create(path))
            w.Write("RIFF".ToCharArray()) : w.Write(36 + samples * 2) : w.Write("WAVEfmt ".ToCharArray())
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(rate) : w.Write(rate * 2) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write("data".ToCharArray()) : w.Write(samples * 2)
            For i = 0 To samples - 1
                w.Write(If(i < silent, CShort(0), CShort(If(i Mod 16 < 8, 16000, -16000))))
            Next
        End Using
        Return path
    End Function

    ''' <summary>An 8 kHz WAV (see WriteWav) name.wav in the temp folder teatro-tests/Show A, named as the file dialogs name files here.</summary>
    Public Function Wav(name As String, ms As Integer, Optional silentMs As Integer = 0) As String
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "teatro-tests", "Show A")).FullName
        Return WriteWav(Path.Combine(folder, name & ".wav"), ms, silentMs)
    End Function

    ''' <summary>Lets the program's timers run until the condition holds or ms have passed; returns the condition.</summary>
    Public Function PumpUntil(condition As Func(Of Boolean), Optional ms As Integer = 3000) As Boolean
        Dim until = Date.Now.AddMilliseconds(ms)
        Do Until condition() OrElse Date.Now > until
            ProgramThread.Pump(20)
        Loop
        Return condition()
    End Function

    ''' <summary>Caption and text of the last message box the program showed, or "".</summary>
    Public Function LastDialog() As String
        Return If(ProgramThread.Dialogs.Count = 0, "", ProgramThread.Dialogs.Last())
    End Function

    ''' <summary>Calls a control's protected On... method, as Windows Forms does for the event.</summary>
    Public Sub Raise(control As Control, handler As String, args As EventArgs)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
    End Sub

End Module
