<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AudioEditorExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioEditorExport))
        Me.frmResampleSettings = New System.Windows.Forms.GroupBox
        Me.frmBitsPerSample = New System.Windows.Forms.GroupBox
        Me.rbtn24bits = New System.Windows.Forms.RadioButton
        Me.rbtn32bitsFloat = New System.Windows.Forms.RadioButton
        Me.rbtn16bits = New System.Windows.Forms.RadioButton
        Me.frmChannels = New System.Windows.Forms.GroupBox
        Me.rbtnStereo = New System.Windows.Forms.RadioButton
        Me.rbtnMono = New System.Windows.Forms.RadioButton
        Me.frmFrequencies = New System.Windows.Forms.GroupBox
        Me.rbtn96000 = New System.Windows.Forms.RadioButton
        Me.rbtn48000 = New System.Windows.Forms.RadioButton
        Me.rbtn44100 = New System.Windows.Forms.RadioButton
        Me.frmExportRange = New System.Windows.Forms.GroupBox
        Me.rbtnExportSelection = New System.Windows.Forms.RadioButton
        Me.rbtnExportFull = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.frmOutputFormat = New System.Windows.Forms.GroupBox
        Me.cmbOutputFormats = New System.Windows.Forms.ComboBox
        Me.btnExport = New System.Windows.Forms.Button
        Me.frmResampleSettings.SuspendLayout()
        Me.frmBitsPerSample.SuspendLayout()
        Me.frmChannels.SuspendLayout()
        Me.frmFrequencies.SuspendLayout()
        Me.frmExportRange.SuspendLayout()
        Me.frmOutputFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmResampleSettings
        '
        resources.ApplyResources(Me.frmResampleSettings, "frmResampleSettings")
        Me.frmResampleSettings.Controls.Add(Me.frmBitsPerSample)
        Me.frmResampleSettings.Controls.Add(Me.frmChannels)
        Me.frmResampleSettings.Controls.Add(Me.frmFrequencies)
        Me.frmResampleSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmResampleSettings.Name = "frmResampleSettings"
        Me.frmResampleSettings.TabStop = False
        '
        'frmBitsPerSample
        '
        resources.ApplyResources(Me.frmBitsPerSample, "frmBitsPerSample")
        Me.frmBitsPerSample.Controls.Add(Me.rbtn24bits)
        Me.frmBitsPerSample.Controls.Add(Me.rbtn32bitsFloat)
        Me.frmBitsPerSample.Controls.Add(Me.rbtn16bits)
        Me.frmBitsPerSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmBitsPerSample.Name = "frmBitsPerSample"
        Me.frmBitsPerSample.TabStop = False
        '
        'rbtn24bits
        '
        resources.ApplyResources(Me.rbtn24bits, "rbtn24bits")
        Me.rbtn24bits.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn24bits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn24bits.Name = "rbtn24bits"
        Me.rbtn24bits.UseVisualStyleBackColor = False
        '
        'rbtn32bitsFloat
        '
        resources.ApplyResources(Me.rbtn32bitsFloat, "rbtn32bitsFloat")
        Me.rbtn32bitsFloat.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn32bitsFloat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn32bitsFloat.Name = "rbtn32bitsFloat"
        Me.rbtn32bitsFloat.UseVisualStyleBackColor = False
        '
        'rbtn16bits
        '
        resources.ApplyResources(Me.rbtn16bits, "rbtn16bits")
        Me.rbtn16bits.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn16bits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn16bits.Name = "rbtn16bits"
        Me.rbtn16bits.UseVisualStyleBackColor = False
        '
        'frmChannels
        '
        resources.ApplyResources(Me.frmChannels, "frmChannels")
        Me.frmChannels.Controls.Add(Me.rbtnStereo)
        Me.frmChannels.Controls.Add(Me.rbtnMono)
        Me.frmChannels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmChannels.Name = "frmChannels"
        Me.frmChannels.TabStop = False
        '
        'rbtnStereo
        '
        resources.ApplyResources(Me.rbtnStereo, "rbtnStereo")
        Me.rbtnStereo.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnStereo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnStereo.Name = "rbtnStereo"
        Me.rbtnStereo.UseVisualStyleBackColor = False
        '
        'rbtnMono
        '
        resources.ApplyResources(Me.rbtnMono, "rbtnMono")
        Me.rbtnMono.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnMono.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnMono.Name = "rbtnMono"
        Me.rbtnMono.UseVisualStyleBackColor = False
        '
        'frmFrequencies
        '
        resources.ApplyResources(Me.frmFrequencies, "frmFrequencies")
        Me.frmFrequencies.Controls.Add(Me.rbtn96000)
        Me.frmFrequencies.Controls.Add(Me.rbtn48000)
        Me.frmFrequencies.Controls.Add(Me.rbtn44100)
        Me.frmFrequencies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmFrequencies.Name = "frmFrequencies"
        Me.frmFrequencies.TabStop = False
        '
        'rbtn96000
        '
        resources.ApplyResources(Me.rbtn96000, "rbtn96000")
        Me.rbtn96000.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn96000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn96000.Name = "rbtn96000"
        Me.rbtn96000.UseVisualStyleBackColor = False
        '
        'rbtn48000
        '
        resources.ApplyResources(Me.rbtn48000, "rbtn48000")
        Me.rbtn48000.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn48000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn48000.Name = "rbtn48000"
        Me.rbtn48000.UseVisualStyleBackColor = False
        '
        'rbtn44100
        '
        resources.ApplyResources(Me.rbtn44100, "rbtn44100")
        Me.rbtn44100.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtn44100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtn44100.Name = "rbtn44100"
        Me.rbtn44100.UseVisualStyleBackColor = False
        '
        'frmExportRange
        '
        resources.ApplyResources(Me.frmExportRange, "frmExportRange")
        Me.frmExportRange.Controls.Add(Me.rbtnExportSelection)
        Me.frmExportRange.Controls.Add(Me.rbtnExportFull)
        Me.frmExportRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmExportRange.Name = "frmExportRange"
        Me.frmExportRange.TabStop = False
        '
        'rbtnExportSelection
        '
        resources.ApplyResources(Me.rbtnExportSelection, "rbtnExportSelection")
        Me.rbtnExportSelection.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtnExportSelection.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnExportSelection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnExportSelection.Name = "rbtnExportSelection"
        Me.rbtnExportSelection.UseVisualStyleBackColor = False
        '
        'rbtnExportFull
        '
        resources.ApplyResources(Me.rbtnExportFull, "rbtnExportFull")
        Me.rbtnExportFull.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtnExportFull.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtnExportFull.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtnExportFull.Name = "rbtnExportFull"
        Me.rbtnExportFull.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOutputFormat
        '
        resources.ApplyResources(Me.frmOutputFormat, "frmOutputFormat")
        Me.frmOutputFormat.Controls.Add(Me.cmbOutputFormats)
        Me.frmOutputFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmOutputFormat.Name = "frmOutputFormat"
        Me.frmOutputFormat.TabStop = False
        '
        'cmbOutputFormats
        '
        resources.ApplyResources(Me.cmbOutputFormats, "cmbOutputFormats")
        Me.cmbOutputFormats.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbOutputFormats.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutputFormats.Items.AddRange(New Object() {resources.GetString("cmbOutputFormats.Items"), resources.GetString("cmbOutputFormats.Items1"), resources.GetString("cmbOutputFormats.Items2")})
        Me.cmbOutputFormats.Name = "cmbOutputFormats"
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.BackColor = System.Drawing.SystemColors.Control
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExport.Name = "btnExport"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'AudioEditorExport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.frmResampleSettings)
        Me.Controls.Add(Me.frmExportRange)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.frmOutputFormat)
        Me.Controls.Add(Me.btnExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AudioEditorExport"
        Me.TopMost = True
        Me.frmResampleSettings.ResumeLayout(False)
        Me.frmBitsPerSample.ResumeLayout(False)
        Me.frmChannels.ResumeLayout(False)
        Me.frmFrequencies.ResumeLayout(False)
        Me.frmExportRange.ResumeLayout(False)
        Me.frmOutputFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents frmResampleSettings As System.Windows.Forms.GroupBox
    Public WithEvents frmBitsPerSample As System.Windows.Forms.GroupBox
    Public WithEvents rbtn32bitsFloat As System.Windows.Forms.RadioButton
    Public WithEvents rbtn16bits As System.Windows.Forms.RadioButton
    Public WithEvents frmChannels As System.Windows.Forms.GroupBox
    Public WithEvents rbtnStereo As System.Windows.Forms.RadioButton
    Public WithEvents rbtnMono As System.Windows.Forms.RadioButton
    Public WithEvents frmFrequencies As System.Windows.Forms.GroupBox
    Public WithEvents rbtn48000 As System.Windows.Forms.RadioButton
    Public WithEvents rbtn44100 As System.Windows.Forms.RadioButton
    Public WithEvents frmExportRange As System.Windows.Forms.GroupBox
    Public WithEvents rbtnExportSelection As System.Windows.Forms.RadioButton
    Public WithEvents rbtnExportFull As System.Windows.Forms.RadioButton
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents frmOutputFormat As System.Windows.Forms.GroupBox
    Public WithEvents btnExport As System.Windows.Forms.Button
    Private WithEvents cmbOutputFormats As System.Windows.Forms.ComboBox
    Public WithEvents rbtn24bits As System.Windows.Forms.RadioButton
    Public WithEvents rbtn96000 As System.Windows.Forms.RadioButton
End Class
