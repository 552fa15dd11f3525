''' <summary>
''' Cancel only sets the shared CDRippingCancel flag and neither stops anything directly nor closes
''' this window; load centres it over CDRipping.
''' </summary>
Public Class CDRippingProgress

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CDRippingCancel = True
    End Sub

    Private Sub CDRippingProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Fenster in der Mitte platzieren
        Top = (CDRipping.Top + CDRipping.Height / 2) - Height / 2
        Left = (CDRipping.Left + CDRipping.Width / 2) - Width / 2
    End Sub

End Class
