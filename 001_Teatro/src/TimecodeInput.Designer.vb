<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TimecodeInput
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.medTCInput = New Syncfusion.Windows.Forms.Tools.MaskedEditBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.medTCInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'medTCInput
        '
        Me.medTCInput.BackColor = System.Drawing.Color.GhostWhite
        Me.medTCInput.BeforeTouchSize = New System.Drawing.Size(117, 25)
        Me.medTCInput.BorderColor = System.Drawing.Color.SlateGray
        Me.medTCInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.medTCInput.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.medTCInput.ForeColor = System.Drawing.Color.Black
        Me.medTCInput.Location = New System.Drawing.Point(17, 16)
        Me.medTCInput.Mask = "##:##:##:##"
        Me.medTCInput.MaxLength = 11
        Me.medTCInput.Name = "medTCInput"
        Me.medTCInput.Size = New System.Drawing.Size(117, 25)
        Me.medTCInput.TabIndex = 1
        Me.medTCInput.Tag = ""
        Me.medTCInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.medTCInput.ThemeName = "Default"
        Me.medTCInput.UsageMode = Syncfusion.Windows.Forms.Tools.MaskedUsageMode.Numeric
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(138, 17)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(57, 23)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(22, 58)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(115, 58)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TimecodeInput
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(212, 115)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.medTCInput)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "TimecodeInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time Input"
        Me.TopMost = True
        CType(Me.medTCInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents medTCInput As Syncfusion.Windows.Forms.Tools.MaskedEditBox
    Friend WithEvents btnClear As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
