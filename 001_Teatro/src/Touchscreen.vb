' Windows Forms form whose initializer logs a startup message, then passes an empty sound name for
' play buttons 1 through 32.
Partial Public Class Touchscreen
    Inherits System.Windows.Forms.Form

#Region "Form Designer generiert"

#End Region

  Private Sub Touchscreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    On Error Resume Next
  End Sub

  Public Sub Initialize_Touchscreen()

    SystemMessages.AddSystemMessage("Initializing Touchscreen...", "System")

    ' Button numbers start at 1, so the loop covers 32 slots.
    For intbtn As Int16 = 1 To 32
      SetPlayButtonSoundname(intbtn, "")
    Next
  End Sub

End Class
