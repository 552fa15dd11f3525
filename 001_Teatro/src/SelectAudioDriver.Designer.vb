<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAudioDriver
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDrivers = New System.Windows.Forms.GroupBox()
        Me.rbtnWASAPI = New System.Windows.Forms.RadioButton()
        Me.rbtnDirectSound = New System.Windows.Forms.RadioButton()
        Me.rbtnASIO = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpDrivers.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDrivers
        '
        Me.grpDrivers.Controls.Add(Me.rbtnWASAPI)
        Me.grpDrivers.Controls.Add(Me.rbtnDirectSound)
        Me.grpDrivers.Controls.Add(Me.rbtnASIO)
        Me.grpDrivers.Location = New System.Drawing.Point(19, 11)
        Me.grpDrivers.Name = "grpDrivers"
        Me.grpDrivers.Size = New System.Drawing.Size(357, 77)
        Me.grpDrivers.TabIndex = 0
        Me.grpDrivers.TabStop = False
        Me.grpDrivers.Text = "Please select the audio driver you would like to use... "
        '
        'rbtnWASAPI
        '
        Me.rbtnWASAPI.AutoSize = True
        Me.rbtnWASAPI.Location = New System.Drawing.Point(250, 32)
        Me.rbtnWASAPI.Name = "rbtnWASAPI"
        Me.rbtnWASAPI.Size = New System.Drawing.Size(68, 19)
        Me.rbtnWASAPI.TabIndex = 2
        Me.rbtnWASAPI.TabStop = True
        Me.rbtnWASAPI.Text = "WASAPI"
        Me.rbtnWASAPI.UseVisualStyleBackColor = True
        '
        'rbtnDirectSound
        '
        Me.rbtnDirectSound.AutoSize = True
        Me.rbtnDirectSound.Checked = True
        Me.rbtnDirectSound.Location = New System.Drawing.Point(128, 32)
        Me.rbtnDirectSound.Name = "rbtnDirectSound"
        Me.rbtnDirectSound.Size = New System.Drawing.Size(90, 19)
        Me.rbtnDirectSound.TabIndex = 1
        Me.rbtnDirectSound.TabStop = True
        Me.rbtnDirectSound.Text = "DirectSound"
        Me.rbtnDirectSound.UseVisualStyleBackColor = True
        '
        'rbtnASIO
        '
        Me.rbtnASIO.AutoSize = True
        Me.rbtnASIO.Location = New System.Drawing.Point(40, 32)
        Me.rbtnASIO.Name = "rbtnASIO"
        Me.rbtnASIO.Size = New System.Drawing.Size(51, 19)
        Me.rbtnASIO.TabIndex = 0
        Me.rbtnASIO.TabStop = True
        Me.rbtnASIO.Text = "ASIO"
        Me.rbtnASIO.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOK.Location = New System.Drawing.Point(154, 109)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 27)
        Me.btnOK.TabIndex = 2
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'SelectAudioDriver
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(394, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpDrivers)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectAudioDriver"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Audio Driver Selection"
        Me.TopMost = True
        Me.grpDrivers.ResumeLayout(False)
        Me.grpDrivers.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDrivers As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnASIO As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnWASAPI As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDirectSound As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
