<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AudioEditorAmplifySelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioEditorAmplifySelector))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.frmAmplify = New System.Windows.Forms.GroupBox
        Me.rbtnLeft = New System.Windows.Forms.RadioButton
        Me.rbtnRight = New System.Windows.Forms.RadioButton
        Me.rbtnStereo = New System.Windows.Forms.RadioButton
        Me.lblAmplification = New System.Windows.Forms.Label
        Me.lblAmplificationValue = New System.Windows.Forms.Label
        Me.tbarAmplification = New System.Windows.Forms.TrackBar
        Me.frmAmplify.SuspendLayout()
        CType(Me.tbarAmplification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'frmAmplify
        '
        Me.frmAmplify.Controls.Add(Me.rbtnLeft)
        Me.frmAmplify.Controls.Add(Me.rbtnRight)
        Me.frmAmplify.Controls.Add(Me.rbtnStereo)
        Me.frmAmplify.Controls.Add(Me.lblAmplification)
        Me.frmAmplify.Controls.Add(Me.lblAmplificationValue)
        Me.frmAmplify.Controls.Add(Me.tbarAmplification)
        resources.ApplyResources(Me.frmAmplify, "frmAmplify")
        Me.frmAmplify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmAmplify.Name = "frmAmplify"
        Me.frmAmplify.TabStop = False
        '
        'rbtnLeft
        '
        resources.ApplyResources(Me.rbtnLeft, "rbtnLeft")
        Me.rbtnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnLeft.Name = "rbtnLeft"
        Me.rbtnLeft.UseVisualStyleBackColor = False
        '
        'rbtnRight
        '
        resources.ApplyResources(Me.rbtnRight, "rbtnRight")
        Me.rbtnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnRight.Name = "rbtnRight"
        Me.rbtnRight.UseVisualStyleBackColor = False
        '
        'rbtnStereo
        '
        resources.ApplyResources(Me.rbtnStereo, "rbtnStereo")
        Me.rbtnStereo.Checked = True
        Me.rbtnStereo.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnStereo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnStereo.Name = "rbtnStereo"
        Me.rbtnStereo.TabStop = True
        Me.rbtnStereo.UseVisualStyleBackColor = False
        '
        'lblAmplification
        '
        resources.ApplyResources(Me.lblAmplification, "lblAmplification")
        Me.lblAmplification.Name = "lblAmplification"
        '
        'lblAmplificationValue
        '
        Me.lblAmplificationValue.BackColor = System.Drawing.Color.GhostWhite
        Me.lblAmplificationValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAmplificationValue, "lblAmplificationValue")
        Me.lblAmplificationValue.Name = "lblAmplificationValue"
        '
        'tbarAmplification
        '
        Me.tbarAmplification.LargeChange = 1
        resources.ApplyResources(Me.tbarAmplification, "tbarAmplification")
        Me.tbarAmplification.Maximum = 100
        Me.tbarAmplification.Minimum = -100
        Me.tbarAmplification.Name = "tbarAmplification"
        Me.tbarAmplification.TickFrequency = 10
        Me.tbarAmplification.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'AudioEditorAmplifySelector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.frmAmplify)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AudioEditorAmplifySelector"
        Me.TopMost = True
        Me.frmAmplify.ResumeLayout(False)
        Me.frmAmplify.PerformLayout()
        CType(Me.tbarAmplification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents frmAmplify As System.Windows.Forms.GroupBox
    Friend WithEvents tbarAmplification As System.Windows.Forms.TrackBar
    Friend WithEvents lblAmplification As System.Windows.Forms.Label
    Friend WithEvents lblAmplificationValue As System.Windows.Forms.Label
    Public WithEvents rbtnLeft As System.Windows.Forms.RadioButton
    Public WithEvents rbtnRight As System.Windows.Forms.RadioButton
    Public WithEvents rbtnStereo As System.Windows.Forms.RadioButton
End Class
