''' <summary>
''' Builds a modal input form in code, shows it, and exposes the entered text through returnedValue.
''' ShowDialog lays out an OK button, a cancel button and a single- or multi-line text box, then
''' wires the handlers: text edits copy into the stored value, cancel clears it, Paint draws the
''' prompt, and Shown selects the default text. The form is disposed when ShowDialog returns, so
''' each call builds a fresh one.
''' </summary>
Public Class InputDialog
    Private _returnedValue As String = ""

    Public ReadOnly Property returnedValue() As String
        Get
            Return _returnedValue
        End Get
    End Property

    Private promptText, defaultText As String
    Private frm As Form, txt As TextBox, btnOK As Button
    Public Function ShowDialog(ByVal Prompt As String, Optional ByVal Title As String = "", Optional ByVal DefaultResponse As String = "", Optional ByVal XPos As Integer = -1, Optional ByVal YPos As Integer = -1, Optional multiline As Boolean = False) As DialogResult
        promptText = Prompt
        defaultText = DefaultResponse
        Dim frmOwner As System.Windows.Forms.Form = Form.ActiveForm
        ' With no position given, the form is centred on MainForm, because 185 and 82 are roughly
        ' half of the 370x165 form. For example, a main form at X=0 with width 1000 gives
        ' X=500-185=315.
        XPos = If(XPos = -1, MainForm.Bounds.X + ((MainForm.Bounds.Width \ 2) - 185), XPos)
        YPos = If(YPos = -1, MainForm.Bounds.Y + ((MainForm.Bounds.Height \ 2) - 82), YPos)
        frm = New Form With {.Text = If(Title <> "", Title, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name), .StartPosition = FormStartPosition.Manual, .Size = New System.Drawing.Size(370, 165), .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog, .Location = New System.Drawing.Point(XPos, YPos), .MinimizeBox = False, .MaximizeBox = False}


        ' Add Ok Button
        btnOK = New Button With {.Text = "OK", .Size = New System.Drawing.Size(75, 25), .Location = New System.Drawing.Point(275, 10), .DialogResult = DialogResult.OK}
        frm.Controls.Add(btnOK)
        frm.AcceptButton = btnOK


        Dim btnCancel As New Button With {.Size = New System.Drawing.Size(75, 25), .Location = New System.Drawing.Point(275, 40)}
        frm.Controls.Add(btnCancel)
        ' Any UILanguage value other than "english" gives the German caption.
        If UILanguage = "english" Then btnCancel.Text = "Cancel" Else btnCancel.Text = "Abbruch"
        AddHandler btnCancel.Click, AddressOf btnCancel_Click

        ' Add TextBox
        If multiline = True Then txt = New TextBox With {.Size = New System.Drawing.Size(330, 50), .Location = New System.Drawing.Point(20, 70), .Text = DefaultResponse, .Multiline = True, .WordWrap = True} Else txt = New TextBox With {.Size = New System.Drawing.Size(330, 22), .Location = New System.Drawing.Point(20, 100), .Text = DefaultResponse}
        frm.Controls.Add(txt)
        ' Seeding the value here means OK without any edit returns the default, since the
        ' TextChanged handler is attached only after Text was set.
        _returnedValue = DefaultResponse
        AddHandler txt.TextChanged, AddressOf txt_TextChanged

        ' Add Paint and Shown events
        AddHandler frm.Paint, AddressOf frm_Paint
        AddHandler frm.Shown, AddressOf frm_Shown
        Try
            ' The Finally block disposes the form even if showing it throws. returnedValue stays
            ' readable afterwards because it is a plain field.
            Return frm.ShowDialog()
        Finally
            frm.Dispose()
        End Try
    End Function
    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        ' Setting DialogResult ends the modal loop, and the caller then reads an empty string.
        _returnedValue = ""
        frm.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub txt_TextChanged(sender As Object, e As EventArgs)
        _returnedValue = txt.Text
    End Sub
    Private Sub frm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim rc As New System.Drawing.Rectangle(20, 10, 240, 80)
        e.Graphics.DrawString(promptText, frm.Font, System.Drawing.Brushes.Black, rc, System.Drawing.StringFormat.GenericTypographic)
    End Sub
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Selecting all of the text lets the first keystroke replace the default.
        txt.SelectAll()
        txt.Focus()
    End Sub
End Class
