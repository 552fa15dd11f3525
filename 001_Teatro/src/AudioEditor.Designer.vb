Partial Class AudioEditor
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioEditor))
        Me.btnForward = New System.Windows.Forms.Button()
        Me.btnRewind = New System.Windows.Forms.Button()
        Me.tmrWaveformCursor = New System.Windows.Forms.Timer(Me.components)
        Me.grpRangeStart = New System.Windows.Forms.GroupBox()
        Me.btnRangeStartCapture = New System.Windows.Forms.Button()
        Me.btnRangeStartZoomIn = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRangeStartZoomOut = New System.Windows.Forms.Button()
        Me.lblRangeStart = New System.Windows.Forms.Label()
        Me.btnPlayfromRangeStart = New System.Windows.Forms.Button()
        Me.btnResetRangeStart = New System.Windows.Forms.Button()
        Me.grpRangeEnd = New System.Windows.Forms.GroupBox()
        Me.btnRangeEndCapture = New System.Windows.Forms.Button()
        Me.btnRangeEndZoomIn = New System.Windows.Forms.Button()
        Me.btnRangeEndZoomOut = New System.Windows.Forms.Button()
        Me.lblRangeEnd = New System.Windows.Forms.Label()
        Me.btnPlayfromRangeEnd = New System.Windows.Forms.Button()
        Me.btnResetRangeEnd = New System.Windows.Forms.Button()
        Me.grpPlayButtons = New System.Windows.Forms.GroupBox()
        Me.rbtnStop = New System.Windows.Forms.RadioButton()
        Me.rbtnPause = New System.Windows.Forms.RadioButton()
        Me.rbtnPlay = New System.Windows.Forms.RadioButton()
        Me.chkAutoscroll = New System.Windows.Forms.CheckBox()
        Me.lblPlaybackPosition = New System.Windows.Forms.Label()
        Me.chkLoop = New System.Windows.Forms.CheckBox()
        Me.chkRange = New System.Windows.Forms.CheckBox()
        Me.EditorToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbarVerticalZoom = New System.Windows.Forms.TrackBar()
        Me.pboxWaveform = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stbProgressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFromSelectedChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateSelectedChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveSoundAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndoRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuInsertSilence = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReduceToSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAmplify = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNormalize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveDCOffset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomToFullWaveform = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomToSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetVerticalZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWaveformDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResolution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu256Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu128Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu64Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu32Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu16Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu8Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4Samples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadSoundFromSelectedChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDummy = New System.Windows.Forms.Button()
        Me.lvwSoundInfo = New System.Windows.Forms.ListView()
        Me.colTag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInfo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpSoundInfo = New System.Windows.Forms.GroupBox()
        Me.ASE = New AudioSoundEditor.AudioSoundEditor()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.grpRangeStart.SuspendLayout()
        Me.grpRangeEnd.SuspendLayout()
        Me.grpPlayButtons.SuspendLayout()
        CType(Me.tbarVerticalZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxWaveform, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.grpSoundInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnForward
        '
        resources.ApplyResources(Me.btnForward, "btnForward")
        Me.btnForward.ForeColor = System.Drawing.Color.White
        Me.btnForward.Name = "btnForward"
        Me.btnForward.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnForward, resources.GetString("btnForward.ToolTip"))
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'btnRewind
        '
        resources.ApplyResources(Me.btnRewind, "btnRewind")
        Me.btnRewind.ForeColor = System.Drawing.Color.White
        Me.btnRewind.Name = "btnRewind"
        Me.btnRewind.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRewind, resources.GetString("btnRewind.ToolTip"))
        Me.btnRewind.UseVisualStyleBackColor = True
        '
        'tmrWaveformCursor
        '
        Me.tmrWaveformCursor.Interval = 30
        Me.tmrWaveformCursor.Tag = ""
        '
        'grpRangeStart
        '
        resources.ApplyResources(Me.grpRangeStart, "grpRangeStart")
        Me.grpRangeStart.Controls.Add(Me.btnRangeStartCapture)
        Me.grpRangeStart.Controls.Add(Me.btnRangeStartZoomIn)
        Me.grpRangeStart.Controls.Add(Me.btnRangeStartZoomOut)
        Me.grpRangeStart.Controls.Add(Me.lblRangeStart)
        Me.grpRangeStart.Controls.Add(Me.btnPlayfromRangeStart)
        Me.grpRangeStart.Controls.Add(Me.btnResetRangeStart)
        Me.grpRangeStart.Name = "grpRangeStart"
        Me.grpRangeStart.TabStop = False
        '
        'btnRangeStartCapture
        '
        resources.ApplyResources(Me.btnRangeStartCapture, "btnRangeStartCapture")
        Me.btnRangeStartCapture.Name = "btnRangeStartCapture"
        Me.btnRangeStartCapture.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeStartCapture, resources.GetString("btnRangeStartCapture.ToolTip"))
        Me.btnRangeStartCapture.UseVisualStyleBackColor = True
        '
        'btnRangeStartZoomIn
        '
        resources.ApplyResources(Me.btnRangeStartZoomIn, "btnRangeStartZoomIn")
        Me.btnRangeStartZoomIn.ImageList = Me.ImageList1
        Me.btnRangeStartZoomIn.Name = "btnRangeStartZoomIn"
        Me.btnRangeStartZoomIn.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeStartZoomIn, resources.GetString("btnRangeStartZoomIn.ToolTip"))
        Me.btnRangeStartZoomIn.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Zoom +.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Zoom -.bmp")
        '
        'btnRangeStartZoomOut
        '
        resources.ApplyResources(Me.btnRangeStartZoomOut, "btnRangeStartZoomOut")
        Me.btnRangeStartZoomOut.ImageList = Me.ImageList1
        Me.btnRangeStartZoomOut.Name = "btnRangeStartZoomOut"
        Me.btnRangeStartZoomOut.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeStartZoomOut, resources.GetString("btnRangeStartZoomOut.ToolTip"))
        Me.btnRangeStartZoomOut.UseVisualStyleBackColor = True
        '
        'lblRangeStart
        '
        Me.lblRangeStart.BackColor = System.Drawing.Color.GhostWhite
        Me.lblRangeStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblRangeStart, "lblRangeStart")
        Me.lblRangeStart.Name = "lblRangeStart"
        Me.EditorToolTip.SetToolTip(Me.lblRangeStart, resources.GetString("lblRangeStart.ToolTip"))
        '
        'btnPlayfromRangeStart
        '
        resources.ApplyResources(Me.btnPlayfromRangeStart, "btnPlayfromRangeStart")
        Me.btnPlayfromRangeStart.ForeColor = System.Drawing.Color.White
        Me.btnPlayfromRangeStart.Name = "btnPlayfromRangeStart"
        Me.btnPlayfromRangeStart.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnPlayfromRangeStart, resources.GetString("btnPlayfromRangeStart.ToolTip"))
        Me.btnPlayfromRangeStart.UseVisualStyleBackColor = True
        '
        'btnResetRangeStart
        '
        resources.ApplyResources(Me.btnResetRangeStart, "btnResetRangeStart")
        Me.btnResetRangeStart.Name = "btnResetRangeStart"
        Me.btnResetRangeStart.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnResetRangeStart, resources.GetString("btnResetRangeStart.ToolTip"))
        Me.btnResetRangeStart.UseVisualStyleBackColor = True
        '
        'grpRangeEnd
        '
        resources.ApplyResources(Me.grpRangeEnd, "grpRangeEnd")
        Me.grpRangeEnd.Controls.Add(Me.btnRangeEndCapture)
        Me.grpRangeEnd.Controls.Add(Me.btnRangeEndZoomIn)
        Me.grpRangeEnd.Controls.Add(Me.btnRangeEndZoomOut)
        Me.grpRangeEnd.Controls.Add(Me.lblRangeEnd)
        Me.grpRangeEnd.Controls.Add(Me.btnPlayfromRangeEnd)
        Me.grpRangeEnd.Controls.Add(Me.btnResetRangeEnd)
        Me.grpRangeEnd.Name = "grpRangeEnd"
        Me.grpRangeEnd.TabStop = False
        '
        'btnRangeEndCapture
        '
        resources.ApplyResources(Me.btnRangeEndCapture, "btnRangeEndCapture")
        Me.btnRangeEndCapture.Name = "btnRangeEndCapture"
        Me.btnRangeEndCapture.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeEndCapture, resources.GetString("btnRangeEndCapture.ToolTip"))
        Me.btnRangeEndCapture.UseVisualStyleBackColor = True
        '
        'btnRangeEndZoomIn
        '
        resources.ApplyResources(Me.btnRangeEndZoomIn, "btnRangeEndZoomIn")
        Me.btnRangeEndZoomIn.ImageList = Me.ImageList1
        Me.btnRangeEndZoomIn.Name = "btnRangeEndZoomIn"
        Me.btnRangeEndZoomIn.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeEndZoomIn, resources.GetString("btnRangeEndZoomIn.ToolTip"))
        Me.btnRangeEndZoomIn.UseVisualStyleBackColor = True
        '
        'btnRangeEndZoomOut
        '
        resources.ApplyResources(Me.btnRangeEndZoomOut, "btnRangeEndZoomOut")
        Me.btnRangeEndZoomOut.ImageList = Me.ImageList1
        Me.btnRangeEndZoomOut.Name = "btnRangeEndZoomOut"
        Me.btnRangeEndZoomOut.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnRangeEndZoomOut, resources.GetString("btnRangeEndZoomOut.ToolTip"))
        Me.btnRangeEndZoomOut.UseVisualStyleBackColor = True
        '
        'lblRangeEnd
        '
        Me.lblRangeEnd.BackColor = System.Drawing.Color.GhostWhite
        Me.lblRangeEnd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblRangeEnd, "lblRangeEnd")
        Me.lblRangeEnd.Name = "lblRangeEnd"
        Me.EditorToolTip.SetToolTip(Me.lblRangeEnd, resources.GetString("lblRangeEnd.ToolTip"))
        '
        'btnPlayfromRangeEnd
        '
        resources.ApplyResources(Me.btnPlayfromRangeEnd, "btnPlayfromRangeEnd")
        Me.btnPlayfromRangeEnd.ForeColor = System.Drawing.Color.White
        Me.btnPlayfromRangeEnd.Name = "btnPlayfromRangeEnd"
        Me.btnPlayfromRangeEnd.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnPlayfromRangeEnd, resources.GetString("btnPlayfromRangeEnd.ToolTip"))
        Me.btnPlayfromRangeEnd.UseVisualStyleBackColor = True
        '
        'btnResetRangeEnd
        '
        resources.ApplyResources(Me.btnResetRangeEnd, "btnResetRangeEnd")
        Me.btnResetRangeEnd.Name = "btnResetRangeEnd"
        Me.btnResetRangeEnd.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.btnResetRangeEnd, resources.GetString("btnResetRangeEnd.ToolTip"))
        Me.btnResetRangeEnd.UseVisualStyleBackColor = True
        '
        'grpPlayButtons
        '
        resources.ApplyResources(Me.grpPlayButtons, "grpPlayButtons")
        Me.grpPlayButtons.Controls.Add(Me.rbtnStop)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPause)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPlay)
        Me.grpPlayButtons.Controls.Add(Me.chkAutoscroll)
        Me.grpPlayButtons.Controls.Add(Me.lblPlaybackPosition)
        Me.grpPlayButtons.Controls.Add(Me.chkLoop)
        Me.grpPlayButtons.Controls.Add(Me.btnForward)
        Me.grpPlayButtons.Controls.Add(Me.chkRange)
        Me.grpPlayButtons.Controls.Add(Me.btnRewind)
        Me.grpPlayButtons.Name = "grpPlayButtons"
        Me.grpPlayButtons.TabStop = False
        '
        'rbtnStop
        '
        resources.ApplyResources(Me.rbtnStop, "rbtnStop")
        Me.rbtnStop.ForeColor = System.Drawing.Color.White
        Me.rbtnStop.Name = "rbtnStop"
        Me.EditorToolTip.SetToolTip(Me.rbtnStop, resources.GetString("rbtnStop.ToolTip"))
        Me.rbtnStop.UseVisualStyleBackColor = True
        '
        'rbtnPause
        '
        resources.ApplyResources(Me.rbtnPause, "rbtnPause")
        Me.rbtnPause.ForeColor = System.Drawing.Color.White
        Me.rbtnPause.Name = "rbtnPause"
        Me.EditorToolTip.SetToolTip(Me.rbtnPause, resources.GetString("rbtnPause.ToolTip"))
        Me.rbtnPause.UseVisualStyleBackColor = True
        '
        'rbtnPlay
        '
        resources.ApplyResources(Me.rbtnPlay, "rbtnPlay")
        Me.rbtnPlay.ForeColor = System.Drawing.Color.White
        Me.rbtnPlay.Name = "rbtnPlay"
        Me.EditorToolTip.SetToolTip(Me.rbtnPlay, resources.GetString("rbtnPlay.ToolTip"))
        Me.rbtnPlay.UseVisualStyleBackColor = True
        '
        'chkAutoscroll
        '
        resources.ApplyResources(Me.chkAutoscroll, "chkAutoscroll")
        Me.chkAutoscroll.Name = "chkAutoscroll"
        Me.chkAutoscroll.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.chkAutoscroll, resources.GetString("chkAutoscroll.ToolTip"))
        Me.chkAutoscroll.UseVisualStyleBackColor = True
        '
        'lblPlaybackPosition
        '
        Me.lblPlaybackPosition.BackColor = System.Drawing.Color.GhostWhite
        Me.lblPlaybackPosition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPlaybackPosition, "lblPlaybackPosition")
        Me.lblPlaybackPosition.Name = "lblPlaybackPosition"
        Me.EditorToolTip.SetToolTip(Me.lblPlaybackPosition, resources.GetString("lblPlaybackPosition.ToolTip"))
        '
        'chkLoop
        '
        resources.ApplyResources(Me.chkLoop, "chkLoop")
        Me.chkLoop.Name = "chkLoop"
        Me.chkLoop.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.chkLoop, resources.GetString("chkLoop.ToolTip"))
        Me.chkLoop.UseVisualStyleBackColor = True
        '
        'chkRange
        '
        resources.ApplyResources(Me.chkRange, "chkRange")
        Me.chkRange.Name = "chkRange"
        Me.chkRange.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.chkRange, resources.GetString("chkRange.ToolTip"))
        Me.chkRange.UseVisualStyleBackColor = True
        '
        'EditorToolTip
        '
        Me.EditorToolTip.AutoPopDelay = 3000
        Me.EditorToolTip.InitialDelay = 500
        Me.EditorToolTip.ReshowDelay = 100
        Me.EditorToolTip.ShowAlways = True
        Me.EditorToolTip.UseAnimation = False
        Me.EditorToolTip.UseFading = False
        '
        'tbarVerticalZoom
        '
        resources.ApplyResources(Me.tbarVerticalZoom, "tbarVerticalZoom")
        Me.tbarVerticalZoom.Maximum = 500
        Me.tbarVerticalZoom.Minimum = 50
        Me.tbarVerticalZoom.Name = "tbarVerticalZoom"
        Me.tbarVerticalZoom.TickFrequency = 0
        Me.tbarVerticalZoom.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.EditorToolTip.SetToolTip(Me.tbarVerticalZoom, resources.GetString("tbarVerticalZoom.ToolTip"))
        Me.tbarVerticalZoom.Value = 100
        '
        'pboxWaveform
        '
        resources.ApplyResources(Me.pboxWaveform, "pboxWaveform")
        Me.pboxWaveform.BackColor = System.Drawing.Color.GhostWhite
        Me.pboxWaveform.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxWaveform.Cursor = System.Windows.Forms.Cursors.Default
        Me.pboxWaveform.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pboxWaveform.Name = "pboxWaveform"
        Me.pboxWaveform.TabStop = False
        Me.EditorToolTip.SetToolTip(Me.pboxWaveform, resources.GetString("pboxWaveform.ToolTip"))
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbStatus, Me.stbProgressbar})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Tag = "XC"
        '
        'stbStatus
        '
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.stbStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Spring = True
        '
        'stbProgressbar
        '
        Me.stbProgressbar.Name = "stbProgressbar"
        resources.ApplyResources(Me.stbProgressbar, "stbProgressbar")
        Me.stbProgressbar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.stbProgressbar.Value = 100
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuProcess, Me.mnuView, Me.PreferencesToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFromSelectedChannel, Me.mnuUpdateSelectedChannel, Me.ToolStripSeparator2, Me.mnuOpenSound, Me.mnuSaveSound, Me.mnuSaveSoundAs, Me.mnuCloseSound, Me.ToolStripSeparator7, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuFromSelectedChannel
        '
        Me.mnuFromSelectedChannel.Name = "mnuFromSelectedChannel"
        resources.ApplyResources(Me.mnuFromSelectedChannel, "mnuFromSelectedChannel")
        '
        'mnuUpdateSelectedChannel
        '
        Me.mnuUpdateSelectedChannel.Name = "mnuUpdateSelectedChannel"
        resources.ApplyResources(Me.mnuUpdateSelectedChannel, "mnuUpdateSelectedChannel")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuOpenSound
        '
        Me.mnuOpenSound.Name = "mnuOpenSound"
        resources.ApplyResources(Me.mnuOpenSound, "mnuOpenSound")
        '
        'mnuSaveSound
        '
        Me.mnuSaveSound.Name = "mnuSaveSound"
        resources.ApplyResources(Me.mnuSaveSound, "mnuSaveSound")
        '
        'mnuSaveSoundAs
        '
        Me.mnuSaveSoundAs.Name = "mnuSaveSoundAs"
        resources.ApplyResources(Me.mnuSaveSoundAs, "mnuSaveSoundAs")
        '
        'mnuCloseSound
        '
        Me.mnuCloseSound.Name = "mnuCloseSound"
        resources.ApplyResources(Me.mnuCloseSound, "mnuCloseSound")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        resources.ApplyResources(Me.mnuClose, "mnuClose")
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUndoRedo, Me.ToolStripSeparator6, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.ToolStripSeparator4, Me.mnuInsertSilence, Me.mnuDeleteSelection, Me.mnuReduceToSelection})
        Me.mnuEdit.Name = "mnuEdit"
        resources.ApplyResources(Me.mnuEdit, "mnuEdit")
        '
        'mnuUndoRedo
        '
        Me.mnuUndoRedo.Name = "mnuUndoRedo"
        resources.ApplyResources(Me.mnuUndoRedo, "mnuUndoRedo")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        resources.ApplyResources(Me.mnuCut, "mnuCut")
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        resources.ApplyResources(Me.mnuPaste, "mnuPaste")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuInsertSilence
        '
        Me.mnuInsertSilence.Name = "mnuInsertSilence"
        resources.ApplyResources(Me.mnuInsertSilence, "mnuInsertSilence")
        '
        'mnuDeleteSelection
        '
        Me.mnuDeleteSelection.Name = "mnuDeleteSelection"
        resources.ApplyResources(Me.mnuDeleteSelection, "mnuDeleteSelection")
        '
        'mnuReduceToSelection
        '
        Me.mnuReduceToSelection.Name = "mnuReduceToSelection"
        resources.ApplyResources(Me.mnuReduceToSelection, "mnuReduceToSelection")
        '
        'mnuProcess
        '
        Me.mnuProcess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAmplify, Me.mnuNormalize, Me.mnuRemoveDCOffset})
        Me.mnuProcess.Name = "mnuProcess"
        resources.ApplyResources(Me.mnuProcess, "mnuProcess")
        '
        'mnuAmplify
        '
        Me.mnuAmplify.Name = "mnuAmplify"
        resources.ApplyResources(Me.mnuAmplify, "mnuAmplify")
        '
        'mnuNormalize
        '
        Me.mnuNormalize.Name = "mnuNormalize"
        resources.ApplyResources(Me.mnuNormalize, "mnuNormalize")
        '
        'mnuRemoveDCOffset
        '
        Me.mnuRemoveDCOffset.Name = "mnuRemoveDCOffset"
        resources.ApplyResources(Me.mnuRemoveDCOffset, "mnuRemoveDCOffset")
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomToFullWaveform, Me.mnuZoomToSelection, Me.mnuZoomIn, Me.mnuZoomOut, Me.ToolStripSeparator3, Me.mnuResetVerticalZoom, Me.ToolStripSeparator8, Me.mnuSelectAll, Me.mnuHideSelection, Me.mnuRestoreSelection, Me.ToolStripSeparator9, Me.mnuWaveformDisplay})
        Me.mnuView.Name = "mnuView"
        resources.ApplyResources(Me.mnuView, "mnuView")
        '
        'mnuZoomToFullWaveform
        '
        Me.mnuZoomToFullWaveform.Name = "mnuZoomToFullWaveform"
        resources.ApplyResources(Me.mnuZoomToFullWaveform, "mnuZoomToFullWaveform")
        '
        'mnuZoomToSelection
        '
        Me.mnuZoomToSelection.Name = "mnuZoomToSelection"
        resources.ApplyResources(Me.mnuZoomToSelection, "mnuZoomToSelection")
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Name = "mnuZoomIn"
        resources.ApplyResources(Me.mnuZoomIn, "mnuZoomIn")
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Name = "mnuZoomOut"
        resources.ApplyResources(Me.mnuZoomOut, "mnuZoomOut")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuResetVerticalZoom
        '
        Me.mnuResetVerticalZoom.Name = "mnuResetVerticalZoom"
        resources.ApplyResources(Me.mnuResetVerticalZoom, "mnuResetVerticalZoom")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        '
        'mnuHideSelection
        '
        Me.mnuHideSelection.Name = "mnuHideSelection"
        resources.ApplyResources(Me.mnuHideSelection, "mnuHideSelection")
        '
        'mnuRestoreSelection
        '
        Me.mnuRestoreSelection.Name = "mnuRestoreSelection"
        resources.ApplyResources(Me.mnuRestoreSelection, "mnuRestoreSelection")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuWaveformDisplay
        '
        Me.mnuWaveformDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuResolution, Me.mnuRedraw})
        Me.mnuWaveformDisplay.Name = "mnuWaveformDisplay"
        resources.ApplyResources(Me.mnuWaveformDisplay, "mnuWaveformDisplay")
        '
        'mnuResolution
        '
        Me.mnuResolution.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu256Samples, Me.mnu128Samples, Me.mnu64Samples, Me.mnu32Samples, Me.mnu16Samples, Me.mnu8Samples, Me.mnu4Samples})
        Me.mnuResolution.Name = "mnuResolution"
        resources.ApplyResources(Me.mnuResolution, "mnuResolution")
        '
        'mnu256Samples
        '
        Me.mnu256Samples.Checked = True
        Me.mnu256Samples.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu256Samples.Name = "mnu256Samples"
        resources.ApplyResources(Me.mnu256Samples, "mnu256Samples")
        '
        'mnu128Samples
        '
        Me.mnu128Samples.Name = "mnu128Samples"
        resources.ApplyResources(Me.mnu128Samples, "mnu128Samples")
        '
        'mnu64Samples
        '
        Me.mnu64Samples.Name = "mnu64Samples"
        resources.ApplyResources(Me.mnu64Samples, "mnu64Samples")
        '
        'mnu32Samples
        '
        Me.mnu32Samples.Name = "mnu32Samples"
        resources.ApplyResources(Me.mnu32Samples, "mnu32Samples")
        '
        'mnu16Samples
        '
        Me.mnu16Samples.Name = "mnu16Samples"
        resources.ApplyResources(Me.mnu16Samples, "mnu16Samples")
        '
        'mnu8Samples
        '
        Me.mnu8Samples.Name = "mnu8Samples"
        resources.ApplyResources(Me.mnu8Samples, "mnu8Samples")
        '
        'mnu4Samples
        '
        Me.mnu4Samples.Name = "mnu4Samples"
        resources.ApplyResources(Me.mnu4Samples, "mnu4Samples")
        '
        'mnuRedraw
        '
        Me.mnuRedraw.Name = "mnuRedraw"
        resources.ApplyResources(Me.mnuRedraw, "mnuRedraw")
        '
        'PreferencesToolStripMenuItem
        '
        Me.PreferencesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoadSoundFromSelectedChannel})
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        resources.ApplyResources(Me.PreferencesToolStripMenuItem, "PreferencesToolStripMenuItem")
        '
        'mnuLoadSoundFromSelectedChannel
        '
        Me.mnuLoadSoundFromSelectedChannel.CheckOnClick = True
        Me.mnuLoadSoundFromSelectedChannel.Name = "mnuLoadSoundFromSelectedChannel"
        resources.ApplyResources(Me.mnuLoadSoundFromSelectedChannel, "mnuLoadSoundFromSelectedChannel")
        '
        'btnDummy
        '
        resources.ApplyResources(Me.btnDummy, "btnDummy")
        Me.btnDummy.Name = "btnDummy"
        Me.btnDummy.UseVisualStyleBackColor = True
        '
        'lvwSoundInfo
        '
        resources.ApplyResources(Me.lvwSoundInfo, "lvwSoundInfo")
        Me.lvwSoundInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lvwSoundInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwSoundInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTag, Me.colInfo})
        Me.lvwSoundInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lvwSoundInfo.FullRowSelect = True
        Me.lvwSoundInfo.GridLines = True
        Me.lvwSoundInfo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwSoundInfo.HideSelection = False
        Me.lvwSoundInfo.MultiSelect = False
        Me.lvwSoundInfo.Name = "lvwSoundInfo"
        Me.lvwSoundInfo.ShowGroups = False
        Me.lvwSoundInfo.ShowItemToolTips = True
        Me.lvwSoundInfo.UseCompatibleStateImageBehavior = False
        Me.lvwSoundInfo.View = System.Windows.Forms.View.Details
        '
        'colTag
        '
        resources.ApplyResources(Me.colTag, "colTag")
        '
        'colInfo
        '
        resources.ApplyResources(Me.colInfo, "colInfo")
        '
        'grpSoundInfo
        '
        resources.ApplyResources(Me.grpSoundInfo, "grpSoundInfo")
        Me.grpSoundInfo.Controls.Add(Me.lvwSoundInfo)
        Me.grpSoundInfo.Name = "grpSoundInfo"
        Me.grpSoundInfo.TabStop = False
        '
        'ASE
        '
        resources.ApplyResources(Me.ASE, "ASE")
        Me.ASE.Name = "ASE"
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'AudioEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grpRangeEnd)
        Me.Controls.Add(Me.pboxWaveform)
        Me.Controls.Add(Me.tbarVerticalZoom)
        Me.Controls.Add(Me.grpPlayButtons)
        Me.Controls.Add(Me.btnDummy)
        Me.Controls.Add(Me.grpRangeStart)
        Me.Controls.Add(Me.grpSoundInfo)
        Me.Controls.Add(Me.ASE)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "AudioEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.grpRangeStart.ResumeLayout(False)
        Me.grpRangeEnd.ResumeLayout(False)
        Me.grpPlayButtons.ResumeLayout(False)
        Me.grpPlayButtons.PerformLayout()
        CType(Me.tbarVerticalZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxWaveform, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.grpSoundInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
