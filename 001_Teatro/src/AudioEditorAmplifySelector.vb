' Dialog that picks an amplification and channel for the audio editor, returning them by writing
' AudioEditor's ASE_AmplifySelector fields before closing; Cancel writes nothing, so those fields
' keep their earlier values. The slider counts half-decibel steps, so its value is halved for both
' label and result.
Option Explicit On
Imports AudioSoundEditor

Public Class AudioEditorAmplifySelector
    Private Sub btnCancel_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnOK.Click
        ' A slider value of 7 gives 3.5 dB.
        AudioEditor.ASE_AmplifySelectorDBResult = CSng(tbarAmplification.Value / 2)
        If rbtnStereo.Checked Then
            ' Mask 255 selects all channels, 1 left and 2 right; with no button checked the
            ' channel result stays unchanged.
            AudioEditor.ASE_AmplifySelectorChannelResult = CType(255, enumChannelMasks)
        ElseIf rbtnLeft.Checked Then
            AudioEditor.ASE_AmplifySelectorChannelResult = CType(1, enumChannelMasks)
        ElseIf rbtnRight.Checked Then
            AudioEditor.ASE_AmplifySelectorChannelResult = CType(2, enumChannelMasks)
        End If
        Me.Close()
    End Sub

    Private Sub tbarAmplification_MouseDown( _
            ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles tbarAmplification.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Setting Value in code does not raise Scroll, so the label is reset here too.
            tbarAmplification.Value = 0
            lblAmplificationValue.Text = "0dB"
        End If
    End Sub

    Private Sub tbarAmplification_Scroll( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles tbarAmplification.Scroll
        lblAmplificationValue.Text = tbarAmplification.Value / 2 & "dB"
    End Sub

    Private Sub AudioEditorAmplifySelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Top = CInt(AudioEditor.Top + (AudioEditor.Height / 2) - (Height / 2))
        Left = CInt(AudioEditor.Left + (AudioEditor.Width / 2) - (Width / 2))
    End Sub
End Class
