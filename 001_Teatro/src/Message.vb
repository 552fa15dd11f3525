''' <summary>
''' A "please wait" notice: callers set lblMessage.Text, then Show and Refresh it while they work,
''' and Hide or Close it when done.
''' </summary>
Public Class Message

End Class
