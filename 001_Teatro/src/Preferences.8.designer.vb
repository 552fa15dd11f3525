Partial Class Preferences
    Inherits System.Windows.Forms.Form

End Class
