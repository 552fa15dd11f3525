<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreviewControl))
        Me.grpPlayButtons = New System.Windows.Forms.GroupBox()
        Me.rbtnStop = New System.Windows.Forms.RadioButton()
        Me.rbtnPause = New System.Windows.Forms.RadioButton()
        Me.rbtnPlay = New System.Windows.Forms.RadioButton()
        Me.lblPlaybackPosition = New System.Windows.Forms.Label()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.btnRewind = New System.Windows.Forms.Button()
        Me.sldPosition = New System.Windows.Forms.TrackBar()
        Me.grpPreviewSound = New System.Windows.Forms.GroupBox()
        Me.lblPreviewSoundname = New System.Windows.Forms.Label()
        Me.tmrPlaybackPosition = New System.Windows.Forms.Timer(Me.components)
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.grpPlayButtons.SuspendLayout()
        CType(Me.sldPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreviewSound.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPlayButtons
        '
        resources.ApplyResources(Me.grpPlayButtons, "grpPlayButtons")
        Me.grpPlayButtons.Controls.Add(Me.rbtnStop)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPause)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPlay)
        Me.grpPlayButtons.Controls.Add(Me.lblPlaybackPosition)
        Me.grpPlayButtons.Controls.Add(Me.btnForward)
        Me.grpPlayButtons.Controls.Add(Me.btnRewind)
        Me.grpPlayButtons.Controls.Add(Me.sldPosition)
        Me.grpPlayButtons.Name = "grpPlayButtons"
        Me.grpPlayButtons.TabStop = False
        '
        'rbtnStop
        '
        resources.ApplyResources(Me.rbtnStop, "rbtnStop")
        Me.rbtnStop.ForeColor = System.Drawing.Color.White
        Me.rbtnStop.Name = "rbtnStop"
        Me.rbtnStop.TabStop = True
        Me.rbtnStop.UseVisualStyleBackColor = True
        '
        'rbtnPause
        '
        resources.ApplyResources(Me.rbtnPause, "rbtnPause")
        Me.rbtnPause.ForeColor = System.Drawing.Color.White
        Me.rbtnPause.Name = "rbtnPause"
        Me.rbtnPause.TabStop = True
        Me.rbtnPause.UseVisualStyleBackColor = True
        '
        'rbtnPlay
        '
        resources.ApplyResources(Me.rbtnPlay, "rbtnPlay")
        Me.rbtnPlay.ForeColor = System.Drawing.Color.White
        Me.rbtnPlay.Name = "rbtnPlay"
        Me.rbtnPlay.TabStop = True
        Me.rbtnPlay.UseVisualStyleBackColor = True
        '
        'lblPlaybackPosition
        '
        resources.ApplyResources(Me.lblPlaybackPosition, "lblPlaybackPosition")
        Me.lblPlaybackPosition.BackColor = System.Drawing.Color.GhostWhite
        Me.lblPlaybackPosition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPlaybackPosition.Name = "lblPlaybackPosition"
        '
        'btnForward
        '
        resources.ApplyResources(Me.btnForward, "btnForward")
        Me.btnForward.ForeColor = System.Drawing.Color.White
        Me.btnForward.Name = "btnForward"
        Me.btnForward.TabStop = False
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'btnRewind
        '
        resources.ApplyResources(Me.btnRewind, "btnRewind")
        Me.btnRewind.ForeColor = System.Drawing.Color.White
        Me.btnRewind.Name = "btnRewind"
        Me.btnRewind.TabStop = False
        Me.btnRewind.UseVisualStyleBackColor = True
        '
        'sldPosition
        '
        resources.ApplyResources(Me.sldPosition, "sldPosition")
        Me.sldPosition.Maximum = 1000
        Me.sldPosition.Name = "sldPosition"
        Me.sldPosition.TickFrequency = 100
        Me.sldPosition.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'grpPreviewSound
        '
        resources.ApplyResources(Me.grpPreviewSound, "grpPreviewSound")
        Me.grpPreviewSound.Controls.Add(Me.lblPreviewSoundname)
        Me.grpPreviewSound.Name = "grpPreviewSound"
        Me.grpPreviewSound.TabStop = False
        '
        'lblPreviewSoundname
        '
        resources.ApplyResources(Me.lblPreviewSoundname, "lblPreviewSoundname")
        Me.lblPreviewSoundname.Name = "lblPreviewSoundname"
        '
        'tmrPlaybackPosition
        '
        Me.tmrPlaybackPosition.Interval = 50
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Checked = True
        Me.chkAlwaysOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'PreviewControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.grpPreviewSound)
        Me.Controls.Add(Me.grpPlayButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "PreviewControl"
        Me.ShowIcon = False
        Me.TopMost = True
        Me.grpPlayButtons.ResumeLayout(False)
        CType(Me.sldPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreviewSound.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpPlayButtons As GroupBox
    Friend WithEvents rbtnStop As RadioButton
    Friend WithEvents rbtnPause As RadioButton
    Friend WithEvents rbtnPlay As RadioButton
    Friend WithEvents lblPlaybackPosition As Label
    Friend WithEvents btnForward As Button
    Friend WithEvents btnRewind As Button
    Friend WithEvents grpPreviewSound As GroupBox
    Friend WithEvents sldPosition As TrackBar
    Friend WithEvents lblPreviewSoundname As Label
    Friend WithEvents tmrPlaybackPosition As Timer
    Friend WithEvents chkAlwaysOnTop As CheckBox
End Class
