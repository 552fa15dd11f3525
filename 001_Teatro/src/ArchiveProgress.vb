' Progress dialog whose Cancel button sets the shared ArchivingCancel flag and which centres
' itself over the Archive form when loaded.
Option Explicit On

Public Class ArchiveProgress

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnCancel.Click
        ArchivingCancel = True
    End Sub

    Private Sub ArchiveProgress_Load(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles MyBase.Load
        Top = CInt(Archive.Top + (Archive.Height / 2) - (Height / 2))
        Left = CInt(Archive.Left + (Archive.Width / 2) - (Width / 2))
    End Sub
End Class
