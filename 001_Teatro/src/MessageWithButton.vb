''' <summary>
''' Message form whose confirm button simply closes the form.
''' </summary>
Public Class MessageWithButton

    Private Sub btnConfirm_Click(sender As Object, e As EventArgs) Handles btnConfirm.Click
        Me.Close()
    End Sub
End Class
