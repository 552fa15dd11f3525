''' <summary>
''' Cancels whichever AudioEditor task is running, reports it in AudioEditor's status bar and closes
''' this window. The task is chosen by the string in AudioEditor.ASE_CurrentTask, so it must hold
''' "Loading", "Analyzing", "Exporting" or "Editing" when Cancel is clicked; any other value only
''' closes the window. On load the window centres itself over AudioEditor.
''' </summary>
Public Class AudioEditorProgress


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Task abbrechen

        Select Case AudioEditor.ASE_CurrentTask
            Case "Loading"

                AudioEditor.ASE.LoadSoundCancel()

                ' Any UILanguage other than "english" gets the German text; the same check repeats
                ' in each case below.
                If UILanguage = "english" Then
                    AudioEditor.stbStatus.Text = "Loading sound cancelled!"
                Else
                    AudioEditor.stbStatus.Text = "Laden des Sounds abgebrochen!"
                End If

            Case "Analyzing"

                AudioEditor.ASE.DisplayWaveformAnalyzer.AnalyzeAbort()

                If UILanguage = "english" Then
                    AudioEditor.stbStatus.Text = "Analyzing sound cancelled!"
                Else
                    AudioEditor.stbStatus.Text = "Analysieren des Sounds abgebrochen!"
                End If

            Case "Exporting"

                ' Only the export case sets this flag, and it is set before ExportSoundCancel is
                ' called, so it is already raised while the export stops.
                AudioEditor.ASE_SupressErrorMessage = True
                AudioEditor.ASE.ExportSoundCancel()

                If UILanguage = "english" Then
                    AudioEditor.stbStatus.Text = "Sound export cancelled!"
                Else
                    AudioEditor.stbStatus.Text = "Sound Export abgebrochen!"
                End If

            Case "Editing"

                AudioEditor.ASE.EditSoundCancel()

                If UILanguage = "english" Then
                    AudioEditor.stbStatus.Text = "Sound editing cancelled!"
                Else
                    AudioEditor.stbStatus.Text = "Soundbearbeitung abgebrochen!"
                End If

        End Select

        'Fenster schliessen
        Close()

    End Sub

    Private Sub AudioEditorProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Fenster in der Mitte platzieren
        Top = (AudioEditor.Top + AudioEditor.Height / 2) - Height / 2
        ' Example: AudioEditor Left 100 and Width 800 with this window's Width 200 give Left 100 +
        ' 400 - 100 = 400.
        Left = (AudioEditor.Left + AudioEditor.Width / 2) - Width / 2
    End Sub
End Class
