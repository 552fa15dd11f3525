''' <summary>
''' Small form whose always-on-top checkbox sets TopMost directly from its checked state, and whose
''' close button closes the form.
''' </summary>
Public Class DebugOptions

    Private Sub DebugOptions_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        Me.TopMost = chkAlwaysOnTop.Checked
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
