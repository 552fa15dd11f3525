<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemMessages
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemMessages))
		Me.lstSystemMessages = New System.Windows.Forms.ListBox()
		Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
		Me.btnClear = New System.Windows.Forms.Button()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSaveLog = New System.Windows.Forms.ToolStripMenuItem()
		Me.MessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEnabled = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuAudioEngine = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAudioEngineErrors = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSystem = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRemote = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPresetCheck = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuMIDIMonitor = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuShowUnprocessedEvents = New System.Windows.Forms.ToolStripMenuItem()
		Me.btnTR3Buffer = New System.Windows.Forms.Button()
		Me.lblTR3WritePointer = New System.Windows.Forms.Label()
		Me.lblTR3ReadPointer = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'lstSystemMessages
		'
		resources.ApplyResources(Me.lstSystemMessages, "lstSystemMessages")
		Me.lstSystemMessages.BackColor = System.Drawing.Color.GhostWhite
		Me.lstSystemMessages.FormattingEnabled = True
		Me.lstSystemMessages.Name = "lstSystemMessages"
		'
		'chkAlwaysOnTop
		'
		resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
		Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
		Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
		'
		'btnClear
		'
		resources.ApplyResources(Me.btnClear, "btnClear")
		Me.btnClear.Name = "btnClear"
		Me.btnClear.UseVisualStyleBackColor = True
		'
		'MenuStrip1
		'
		Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MessagesToolStripMenuItem})
		resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
		Me.MenuStrip1.Name = "MenuStrip1"
		'
		'FileToolStripMenuItem
		'
		Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveLog})
		Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
		resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
		'
		'mnuSaveLog
		'
		Me.mnuSaveLog.Name = "mnuSaveLog"
		resources.ApplyResources(Me.mnuSaveLog, "mnuSaveLog")
		'
		'MessagesToolStripMenuItem
		'
		Me.MessagesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnabled, Me.ToolStripSeparator1, Me.mnuAudioEngine, Me.mnuAudioEngineErrors, Me.mnuSystem, Me.mnuRemote, Me.mnuPresetCheck, Me.ToolStripSeparator2, Me.mnuMIDIMonitor, Me.mnuShowUnprocessedEvents})
		Me.MessagesToolStripMenuItem.Name = "MessagesToolStripMenuItem"
		resources.ApplyResources(Me.MessagesToolStripMenuItem, "MessagesToolStripMenuItem")
		'
		'mnuEnabled
		'
		Me.mnuEnabled.CheckOnClick = True
		Me.mnuEnabled.Name = "mnuEnabled"
		resources.ApplyResources(Me.mnuEnabled, "mnuEnabled")
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
		'
		'mnuAudioEngine
		'
		Me.mnuAudioEngine.CheckOnClick = True
		Me.mnuAudioEngine.Name = "mnuAudioEngine"
		resources.ApplyResources(Me.mnuAudioEngine, "mnuAudioEngine")
		'
		'mnuAudioEngineErrors
		'
		Me.mnuAudioEngineErrors.CheckOnClick = True
		Me.mnuAudioEngineErrors.Name = "mnuAudioEngineErrors"
		resources.ApplyResources(Me.mnuAudioEngineErrors, "mnuAudioEngineErrors")
		'
		'mnuSystem
		'
		Me.mnuSystem.CheckOnClick = True
		Me.mnuSystem.Name = "mnuSystem"
		resources.ApplyResources(Me.mnuSystem, "mnuSystem")
		'
		'mnuRemote
		'
		Me.mnuRemote.CheckOnClick = True
		Me.mnuRemote.Name = "mnuRemote"
		resources.ApplyResources(Me.mnuRemote, "mnuRemote")
		'
		'mnuPresetCheck
		'
		Me.mnuPresetCheck.CheckOnClick = True
		Me.mnuPresetCheck.Name = "mnuPresetCheck"
		resources.ApplyResources(Me.mnuPresetCheck, "mnuPresetCheck")
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
		'
		'mnuMIDIMonitor
		'
		Me.mnuMIDIMonitor.CheckOnClick = True
		Me.mnuMIDIMonitor.Name = "mnuMIDIMonitor"
		resources.ApplyResources(Me.mnuMIDIMonitor, "mnuMIDIMonitor")
		'
		'mnuShowUnprocessedEvents
		'
		Me.mnuShowUnprocessedEvents.CheckOnClick = True
		Me.mnuShowUnprocessedEvents.Name = "mnuShowUnprocessedEvents"
		resources.ApplyResources(Me.mnuShowUnprocessedEvents, "mnuShowUnprocessedEvents")
		'
		'btnTR3Buffer
		'
		resources.ApplyResources(Me.btnTR3Buffer, "btnTR3Buffer")
		Me.btnTR3Buffer.Name = "btnTR3Buffer"
		Me.btnTR3Buffer.UseVisualStyleBackColor = True
		'
		'lblTR3WritePointer
		'
		resources.ApplyResources(Me.lblTR3WritePointer, "lblTR3WritePointer")
		Me.lblTR3WritePointer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTR3WritePointer.Name = "lblTR3WritePointer"
		'
		'lblTR3ReadPointer
		'
		resources.ApplyResources(Me.lblTR3ReadPointer, "lblTR3ReadPointer")
		Me.lblTR3ReadPointer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTR3ReadPointer.Name = "lblTR3ReadPointer"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'SaveFileDialog
		'
		'
		'SystemMessages
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblTR3ReadPointer)
		Me.Controls.Add(Me.lblTR3WritePointer)
		Me.Controls.Add(Me.btnTR3Buffer)
		Me.Controls.Add(Me.btnClear)
		Me.Controls.Add(Me.chkAlwaysOnTop)
		Me.Controls.Add(Me.lstSystemMessages)
		Me.Controls.Add(Me.MenuStrip1)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Name = "SystemMessages"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.MenuStrip1.ResumeLayout(false)
		Me.MenuStrip1.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
	Friend WithEvents lstSystemMessages As System.Windows.Forms.ListBox
	Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox
	Friend WithEvents btnClear As System.Windows.Forms.Button
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents MessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAudioEngineErrors As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSystem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPresetCheck As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEnabled As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuAudioEngine As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMIDIMonitor As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuShowUnprocessedEvents As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRemote As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents btnTR3Buffer As System.Windows.Forms.Button
	Friend WithEvents lblTR3WritePointer As System.Windows.Forms.Label
	Friend WithEvents lblTR3ReadPointer As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSaveLog As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
End Class
