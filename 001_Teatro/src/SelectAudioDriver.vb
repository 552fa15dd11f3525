' Offers a choice of three audio drivers; on OK, the checked radio button sets
' FENNEVIA.ADJS_AudioEngine to WDM, ASIO or WASAPI, checks the matching Preferences button, and
' closes the form.
Imports System.Windows.Forms

Public Class SelectAudioDriver

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' With no button checked, neither setting changes, but the form still closes.
        If rbtnDirectSound.Checked = True Then
            FENNEVIA.ADJS_AudioEngine = "WDM"
            Preferences.rbtnDirectSoundDriver.Checked = True
        ElseIf rbtnASIO.Checked = True Then
            FENNEVIA.ADJS_AudioEngine = "ASIO"
            Preferences.rbtnASIODriver.Checked = True
        ElseIf rbtnWASAPI.Checked = True Then
            FENNEVIA.ADJS_AudioEngine = "WASAPI"
            Preferences.rbtnWASAPIDriver.Checked = True
        End If

        Me.Close()

    End Sub

    Private Sub SelectAudioDriver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any UILanguage value other than exactly "english" gets the German captions.
        If UILanguage = "english" Then
            Me.Text = "Audio Driver Selection"
            grpDrivers.Text = "Please select the audio driver you would like to use... "
        Else
            Me.Text = "Audiotreiber Auswahl"
            grpDrivers.Text = "Bitte wählen Sie den Audiotreiber aus, den Sie benutzen möchten..."
        End If

    End Sub

End Class
