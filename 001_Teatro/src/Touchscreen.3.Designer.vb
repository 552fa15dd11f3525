Partial Class Touchscreen
    Inherits System.Windows.Forms.Form

End Class
