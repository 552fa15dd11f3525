''' <summary>
''' Asks where a sound should be inserted and returns the answer in
''' AudioEditor.ASE_InsertSelectorResult as "Start", "End" or "Position". Cancel closes the window
''' without writing, so the field keeps its previous value. On load the window centres itself over
''' AudioEditor.
''' </summary>
Public Class AudioEditorInsertSelector

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Select Case True takes the first checked button in this order; with none checked,
        ' nothing is written.
        Select Case True
            Case rbtnSoundStart.Checked = True
                AudioEditor.ASE_InsertSelectorResult = "Start"
            Case rbtnSoundEnd.Checked = True
                AudioEditor.ASE_InsertSelectorResult = "End"
            Case rbtnSelectedPosition.Checked = True
                AudioEditor.ASE_InsertSelectorResult = "Position"
        End Select

        Close()
    End Sub

    Private Sub AudioEditorInsertSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Fenster in der Mitte platzieren
        Top = (AudioEditor.Top + AudioEditor.Height / 2) - Height / 2
        Left = (AudioEditor.Left + AudioEditor.Width / 2) - Width / 2

    End Sub

End Class
