<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AudioEditorInsertSelector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioEditorInsertSelector))
        Me.frmSelectInsertPosition = New System.Windows.Forms.GroupBox()
        Me.rbtnSoundEnd = New System.Windows.Forms.RadioButton()
        Me.rbtnSelectedPosition = New System.Windows.Forms.RadioButton()
        Me.rbtnSoundStart = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.frmSelectInsertPosition.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmSelectInsertPosition
        '
        Me.frmSelectInsertPosition.Controls.Add(Me.rbtnSoundEnd)
        Me.frmSelectInsertPosition.Controls.Add(Me.rbtnSelectedPosition)
        Me.frmSelectInsertPosition.Controls.Add(Me.rbtnSoundStart)
        resources.ApplyResources(Me.frmSelectInsertPosition, "frmSelectInsertPosition")
        Me.frmSelectInsertPosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSelectInsertPosition.Name = "frmSelectInsertPosition"
        Me.frmSelectInsertPosition.TabStop = False
        '
        'rbtnSoundEnd
        '
        Me.rbtnSoundEnd.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rbtnSoundEnd, "rbtnSoundEnd")
        Me.rbtnSoundEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnSoundEnd.Name = "rbtnSoundEnd"
        Me.rbtnSoundEnd.UseVisualStyleBackColor = False
        '
        'rbtnSelectedPosition
        '
        Me.rbtnSelectedPosition.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rbtnSelectedPosition, "rbtnSelectedPosition")
        Me.rbtnSelectedPosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnSelectedPosition.Name = "rbtnSelectedPosition"
        Me.rbtnSelectedPosition.UseVisualStyleBackColor = False
        '
        'rbtnSoundStart
        '
        Me.rbtnSoundStart.Checked = True
        Me.rbtnSoundStart.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.rbtnSoundStart, "rbtnSoundStart")
        Me.rbtnSoundStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnSoundStart.Name = "rbtnSoundStart"
        Me.rbtnSoundStart.TabStop = True
        Me.rbtnSoundStart.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'AudioEditorInsertSelector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.frmSelectInsertPosition)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AudioEditorInsertSelector"
        Me.TopMost = True
        Me.frmSelectInsertPosition.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents frmSelectInsertPosition As System.Windows.Forms.GroupBox
    Public WithEvents rbtnSoundEnd As System.Windows.Forms.RadioButton
    Public WithEvents rbtnSelectedPosition As System.Windows.Forms.RadioButton
    Public WithEvents rbtnSoundStart As System.Windows.Forms.RadioButton
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
End Class
