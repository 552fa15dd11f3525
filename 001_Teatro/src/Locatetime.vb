''' <summary>
''' Dialog that takes an HH:MM:SS time from a masked text box and moves the selected channel's sound
''' to that position. OK and the Enter key both run TimeValidation. TimeValidation parses the three
''' fields and checks the result against the sound length. If the sound is stopped, it starts it in
''' its configured loop/range mode, seeks, and pauses it; then it refreshes the time, countdown and
''' progress displays. Cancel and every path through TimeValidation end by hiding the form rather
''' than closing it.
''' </summary>
Public Class LocateTime

    Private Sub LocateTime_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Centres the dialog over MainForm using MainForm's current position and size.
        Me.Top = (MainForm.Top + (MainForm.Height / 2)) - (Me.Height / 2)
        Me.Left = (MainForm.Left + (MainForm.Width / 2)) - (Me.Width / 2)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        TimeValidation()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        ' Restores the blank mask text that TimeValidation treats as no change, then puts the
        ' caret at the start for fresh input.
        mtbTimeInput.Text = "__:__:__"
        mtbTimeInput.SelectionStart = 0
        mtbTimeInput.SelectionLength = 0
        mtbTimeInput.SelectedText = ""
        mtbTimeInput.Focus()
    End Sub

    Private Sub LocateTime_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Chr(13) is the Enter key, which gives the same result as clicking OK.
        If e.KeyChar = Chr(13) Then
            TimeValidation()
        End If
    End Sub

    Public Sub TimeValidation()

        ' Any runtime error in the parsing or sound calls jumps to ErrHandler, which only hides
        ' the form.
        On Error GoTo ErrHandler

        If ADJS_SoundIsLoaded(SelectedChannel) = False Then
            Me.Hide()
        End If

        If mtbTimeInput.Text = "__:__:__" Then
            'nothing changed, do nothing
        Else

            Dim Hours As Int64
            Dim Minuten As Int64
            Dim Sekunden As Int64
            Dim value As Double

            ' The fields sit at characters 1, 4 and 7 of the mask. A field left as "__" counts as
            ' zero, and a half-filled one such as "5_" gives 5 because Val stops at the first
            ' non-digit.
            If Mid$(mtbTimeInput.Text, 1, 2) = "__" Then
                Hours = 0
            Else
                Hours = CLng(Val(Mid$(mtbTimeInput.Text, 1, 2)))
            End If

            If Mid$(mtbTimeInput.Text, 4, 2) = "__" Then
                Minuten = 0
            Else
                Minuten = CLng(Val(Mid$(mtbTimeInput.Text, 4, 2)))
            End If

            If Mid$(mtbTimeInput.Text, 7, 2) = "__" Then
                Sekunden = 0
            Else
                Sekunden = CLng(Val(Mid$(mtbTimeInput.Text, 7, 2)))
            End If

            ' For example, "01:02:03" gives 3600 + 120 + 3 = 3723 seconds.
            value = Hours * 3600 + Minuten * 60 + Sekunden

            ' The sound length is in milliseconds, so it is divided by 1000 to compare in seconds.
            ' A time at or beyond the end is ignored, and the displays are left unchanged.
            If value < (ADJS_GetSoundLengthMSec(SelectedChannel) / 1000) Then

                ' A stopped channel is first started in the mode that matches its loop and range
                ' flags, so the following seek and pause leave it cued at the chosen time in that
                ' mode.
                If ADJS_ChannelIsPlaying(SelectedChannel) = False Then

                    If Preset_TempBuffer.Looped(SelectedChannel) = False And Preset_TempBuffer.RangeEnabled(SelectedChannel) = False Then
                        'simple state
                        ADJS_PlaySound(SelectedChannel)
                    ElseIf Preset_TempBuffer.Looped(SelectedChannel) = True And Preset_TempBuffer.RangeEnabled(SelectedChannel) = False Then
                        'looped state
                        ADJS_PlaySound_Looped(SelectedChannel)
                    ElseIf Preset_TempBuffer.Looped(SelectedChannel) = False And Preset_TempBuffer.RangeEnabled(SelectedChannel) = True Then
                        'range-enabled state
                        ADJS_PlaySound_Range(SelectedChannel, Preset_TempBuffer.RangeStart(SelectedChannel), Preset_TempBuffer.RangeEnd(SelectedChannel))
                    ElseIf Preset_TempBuffer.Looped(SelectedChannel) = True And Preset_TempBuffer.RangeEnabled(SelectedChannel) = True Then
                        'range-enabled-looped state
                        ADJS_PlaySound_Range_Looped(SelectedChannel, Preset_TempBuffer.RangeStart(SelectedChannel), Preset_TempBuffer.RangeEnd(SelectedChannel))
                    End If

                    ADJS_SetPlaybackPosition(SelectedChannel, CUInt(value), 1)
                    ADJS_PauseSound(SelectedChannel)

                Else
                    ' A channel that is already playing is only moved and keeps playing.
                    ADJS_SetPlaybackPosition(SelectedChannel, CUInt(value), 1)
                End If

                ' The refresh runs after the seek so the displays show the new position.
                UpdateAllTimeDisplays(SelectedChannel)
                UpdateAllCountdownDisplays(SelectedChannel)
                UpdateAllProgressBars(SelectedChannel)

            End If

        End If

' Reached both by errors and by normal fall-through, so the dialog hides after every validation.
ErrHandler:

        Me.Hide()

    End Sub


End Class
