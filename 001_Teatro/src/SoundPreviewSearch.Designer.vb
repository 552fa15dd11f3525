<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SoundPreviewSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SoundPreviewSearch))
        Me.splFolderFiles = New System.Windows.Forms.SplitContainer()
        Me.ExplorerTree1 = New Teatro.ClassExplorerTree()
        Me.ctxFolderList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxShowFolderInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwPreviewFiles = New System.Windows.Forms.ListView()
        Me.colFile = New System.Windows.Forms.ColumnHeader()
        Me.ctxFileList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxAddSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxInsertSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxReplaceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxShowFileInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblDrivesFolders = New System.Windows.Forms.Label()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplaceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowFileInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowAudioFilesOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblFavourites = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstFavourites = New System.Windows.Forms.ListBox()
        Me.grpPlayButtons = New System.Windows.Forms.GroupBox()
        Me.rbtnStop = New System.Windows.Forms.RadioButton()
        Me.rbtnPause = New System.Windows.Forms.RadioButton()
        Me.rbtnPlay = New System.Windows.Forms.RadioButton()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.chkAutoplay = New System.Windows.Forms.CheckBox()
        Me.lblPlaybackPosition = New System.Windows.Forms.Label()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.btnRewind = New System.Windows.Forms.Button()
        Me.btDown = New System.Windows.Forms.Button()
        Me.tmrPlaybackPosition = New System.Windows.Forms.Timer(Me.components)
        Me.lvwSoundInfo = New System.Windows.Forms.ListView()
        Me.colTag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInfo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPreview = New System.Windows.Forms.TabPage()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.lblSoundInfo = New System.Windows.Forms.Label()
        Me.tabSearch = New System.Windows.Forms.TabPage()
        Me.cmbFolders = New System.Windows.Forms.ComboBox()
        Me.cmbDrives = New System.Windows.Forms.ComboBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lvwSearchFiles = New System.Windows.Forms.ListView()
        Me.FileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Directory = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateCreated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtSearchPattern = New System.Windows.Forms.TextBox()
        Me.lblSearchInDrives = New System.Windows.Forms.Label()
        Me.lblSearchInFolder = New System.Windows.Forms.Label()
        Me.lblSearchInfo = New System.Windows.Forms.Label()
        Me.stbStatus = New System.Windows.Forms.StatusStrip()
        Me.stbText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stbProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.SoundPreviewSearchToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        CType(Me.splFolderFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splFolderFiles.Panel1.SuspendLayout()
        Me.splFolderFiles.Panel2.SuspendLayout()
        Me.splFolderFiles.SuspendLayout()
        Me.ctxFolderList.SuspendLayout()
        Me.ctxFileList.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.grpPlayButtons.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabPreview.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.stbStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'splFolderFiles
        '
        resources.ApplyResources(Me.splFolderFiles, "splFolderFiles")
        Me.splFolderFiles.Name = "splFolderFiles"
        '
        'splFolderFiles.Panel1
        '
        resources.ApplyResources(Me.splFolderFiles.Panel1, "splFolderFiles.Panel1")
        Me.splFolderFiles.Panel1.Controls.Add(Me.ExplorerTree1)
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.splFolderFiles.Panel1, resources.GetString("splFolderFiles.Panel1.ToolTip"))
        '
        'splFolderFiles.Panel2
        '
        resources.ApplyResources(Me.splFolderFiles.Panel2, "splFolderFiles.Panel2")
        Me.splFolderFiles.Panel2.Controls.Add(Me.lvwPreviewFiles)
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.splFolderFiles.Panel2, resources.GetString("splFolderFiles.Panel2.ToolTip"))
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.splFolderFiles, resources.GetString("splFolderFiles.ToolTip"))
        '
        'ExplorerTree1
        '
        resources.ApplyResources(Me.ExplorerTree1, "ExplorerTree1")
        Me.ExplorerTree1.BackColor = System.Drawing.Color.GhostWhite
        Me.ExplorerTree1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExplorerTree1.ContextMenuStrip = Me.ctxFolderList
        Me.ExplorerTree1.HideSelection = False
        Me.ExplorerTree1.HotTracking = True
        Me.ExplorerTree1.ImageList = Me.ImageList1
        Me.ExplorerTree1.Name = "ExplorerTree1"
        Me.ExplorerTree1.Sorted = True
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.ExplorerTree1, resources.GetString("ExplorerTree1.ToolTip"))
        '
        'ctxFolderList
        '
        resources.ApplyResources(Me.ctxFolderList, "ctxFolderList")
        Me.ctxFolderList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxShowFolderInExplorer})
        Me.ctxFolderList.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ctxFolderList.Name = "ctxFolderList"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.ctxFolderList, resources.GetString("ctxFolderList.ToolTip"))
        '
        'ctxShowFolderInExplorer
        '
        resources.ApplyResources(Me.ctxShowFolderInExplorer, "ctxShowFolderInExplorer")
        Me.ctxShowFolderInExplorer.Name = "ctxShowFolderInExplorer"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "folder_closed")
        Me.ImageList1.Images.SetKeyName(1, "folder_opened")
        Me.ImageList1.Images.SetKeyName(2, "file")
        Me.ImageList1.Images.SetKeyName(3, "audio")
        '
        'lvwPreviewFiles
        '
        resources.ApplyResources(Me.lvwPreviewFiles, "lvwPreviewFiles")
        Me.lvwPreviewFiles.AutoArrange = False
        Me.lvwPreviewFiles.BackColor = System.Drawing.Color.GhostWhite
        Me.lvwPreviewFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwPreviewFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFile})
        Me.lvwPreviewFiles.ContextMenuStrip = Me.ctxFileList
        Me.lvwPreviewFiles.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lvwPreviewFiles.FullRowSelect = True
        Me.lvwPreviewFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwPreviewFiles.HideSelection = False
        Me.lvwPreviewFiles.Name = "lvwPreviewFiles"
        Me.lvwPreviewFiles.ShowGroups = False
        Me.lvwPreviewFiles.SmallImageList = Me.ImageList1
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lvwPreviewFiles, resources.GetString("lvwPreviewFiles.ToolTip"))
        Me.lvwPreviewFiles.UseCompatibleStateImageBehavior = False
        Me.lvwPreviewFiles.View = System.Windows.Forms.View.Details
        '
        'colFile
        '
        resources.ApplyResources(Me.colFile, "colFile")
        '
        'ctxFileList
        '
        resources.ApplyResources(Me.ctxFileList, "ctxFileList")
        Me.ctxFileList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxAddSounds, Me.ctxInsertSound, Me.ctxReplaceSound, Me.ToolStripSeparator3, Me.ctxShowFileInExplorer})
        Me.ctxFileList.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ctxFileList.Name = "ctxFileList"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.ctxFileList, resources.GetString("ctxFileList.ToolTip"))
        '
        'ctxAddSounds
        '
        resources.ApplyResources(Me.ctxAddSounds, "ctxAddSounds")
        Me.ctxAddSounds.Name = "ctxAddSounds"
        '
        'ctxInsertSound
        '
        resources.ApplyResources(Me.ctxInsertSound, "ctxInsertSound")
        Me.ctxInsertSound.Name = "ctxInsertSound"
        '
        'ctxReplaceSound
        '
        resources.ApplyResources(Me.ctxReplaceSound, "ctxReplaceSound")
        Me.ctxReplaceSound.Name = "ctxReplaceSound"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ctxShowFileInExplorer
        '
        resources.ApplyResources(Me.ctxShowFileInExplorer, "ctxShowFileInExplorer")
        Me.ctxShowFileInExplorer.Name = "ctxShowFileInExplorer"
        '
        'lblDrivesFolders
        '
        resources.ApplyResources(Me.lblDrivesFolders, "lblDrivesFolders")
        Me.lblDrivesFolders.Name = "lblDrivesFolders"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblDrivesFolders, resources.GetString("lblDrivesFolders.ToolTip"))
        '
        'lblFiles
        '
        resources.ApplyResources(Me.lblFiles, "lblFiles")
        Me.lblFiles.Name = "lblFiles"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblFiles, resources.GetString("lblFiles.ToolTip"))
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.MenuStrip1, resources.GetString("MenuStrip1.ToolTip"))
        '
        'mnuFile
        '
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddSounds, Me.mnuInsertSound, Me.mnuReplaceSound, Me.ToolStripSeparator1, Me.mnuShowFileInExplorer, Me.ToolStripSeparator2, Me.mnuShowAudioFilesOnly, Me.ToolStripSeparator4, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuAddSounds
        '
        resources.ApplyResources(Me.mnuAddSounds, "mnuAddSounds")
        Me.mnuAddSounds.Name = "mnuAddSounds"
        '
        'mnuInsertSound
        '
        resources.ApplyResources(Me.mnuInsertSound, "mnuInsertSound")
        Me.mnuInsertSound.Name = "mnuInsertSound"
        '
        'mnuReplaceSound
        '
        resources.ApplyResources(Me.mnuReplaceSound, "mnuReplaceSound")
        Me.mnuReplaceSound.Name = "mnuReplaceSound"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuShowFileInExplorer
        '
        resources.ApplyResources(Me.mnuShowFileInExplorer, "mnuShowFileInExplorer")
        Me.mnuShowFileInExplorer.Name = "mnuShowFileInExplorer"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'mnuShowAudioFilesOnly
        '
        resources.ApplyResources(Me.mnuShowAudioFilesOnly, "mnuShowAudioFilesOnly")
        Me.mnuShowAudioFilesOnly.Checked = True
        Me.mnuShowAudioFilesOnly.CheckOnClick = True
        Me.mnuShowAudioFilesOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowAudioFilesOnly.Name = "mnuShowAudioFilesOnly"
        '
        'ToolStripSeparator4
        '
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'mnuClose
        '
        resources.ApplyResources(Me.mnuClose, "mnuClose")
        Me.mnuClose.Name = "mnuClose"
        '
        'lblFavourites
        '
        resources.ApplyResources(Me.lblFavourites, "lblFavourites")
        Me.lblFavourites.Name = "lblFavourites"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblFavourites, resources.GetString("lblFavourites.ToolTip"))
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnRemove, resources.GetString("btnRemove.ToolTip"))
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstFavourites
        '
        resources.ApplyResources(Me.lstFavourites, "lstFavourites")
        Me.lstFavourites.BackColor = System.Drawing.Color.GhostWhite
        Me.lstFavourites.FormattingEnabled = True
        Me.lstFavourites.Name = "lstFavourites"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lstFavourites, resources.GetString("lstFavourites.ToolTip"))
        '
        'grpPlayButtons
        '
        resources.ApplyResources(Me.grpPlayButtons, "grpPlayButtons")
        Me.grpPlayButtons.Controls.Add(Me.rbtnStop)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPause)
        Me.grpPlayButtons.Controls.Add(Me.rbtnPlay)
        Me.grpPlayButtons.Controls.Add(Me.btnNext)
        Me.grpPlayButtons.Controls.Add(Me.btnPrevious)
        Me.grpPlayButtons.Controls.Add(Me.chkAutoplay)
        Me.grpPlayButtons.Controls.Add(Me.lblPlaybackPosition)
        Me.grpPlayButtons.Controls.Add(Me.btnForward)
        Me.grpPlayButtons.Controls.Add(Me.btnRewind)
        Me.grpPlayButtons.Name = "grpPlayButtons"
        Me.grpPlayButtons.TabStop = False
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.grpPlayButtons, resources.GetString("grpPlayButtons.ToolTip"))
        '
        'rbtnStop
        '
        resources.ApplyResources(Me.rbtnStop, "rbtnStop")
        Me.rbtnStop.ForeColor = System.Drawing.Color.White
        Me.rbtnStop.Name = "rbtnStop"
        Me.rbtnStop.TabStop = True
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.rbtnStop, resources.GetString("rbtnStop.ToolTip"))
        Me.rbtnStop.UseVisualStyleBackColor = True
        '
        'rbtnPause
        '
        resources.ApplyResources(Me.rbtnPause, "rbtnPause")
        Me.rbtnPause.ForeColor = System.Drawing.Color.White
        Me.rbtnPause.Name = "rbtnPause"
        Me.rbtnPause.TabStop = True
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.rbtnPause, resources.GetString("rbtnPause.ToolTip"))
        Me.rbtnPause.UseVisualStyleBackColor = True
        '
        'rbtnPlay
        '
        resources.ApplyResources(Me.rbtnPlay, "rbtnPlay")
        Me.rbtnPlay.ForeColor = System.Drawing.Color.White
        Me.rbtnPlay.Name = "rbtnPlay"
        Me.rbtnPlay.TabStop = True
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.rbtnPlay, resources.GetString("rbtnPlay.ToolTip"))
        Me.rbtnPlay.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Name = "btnNext"
        Me.btnNext.TabStop = False
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnNext, resources.GetString("btnNext.ToolTip"))
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.ForeColor = System.Drawing.Color.White
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.TabStop = False
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnPrevious, resources.GetString("btnPrevious.ToolTip"))
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'chkAutoplay
        '
        resources.ApplyResources(Me.chkAutoplay, "chkAutoplay")
        Me.chkAutoplay.Name = "chkAutoplay"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.chkAutoplay, resources.GetString("chkAutoplay.ToolTip"))
        Me.chkAutoplay.UseVisualStyleBackColor = True
        '
        'lblPlaybackPosition
        '
        resources.ApplyResources(Me.lblPlaybackPosition, "lblPlaybackPosition")
        Me.lblPlaybackPosition.BackColor = System.Drawing.Color.GhostWhite
        Me.lblPlaybackPosition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPlaybackPosition.Name = "lblPlaybackPosition"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblPlaybackPosition, resources.GetString("lblPlaybackPosition.ToolTip"))
        '
        'btnForward
        '
        resources.ApplyResources(Me.btnForward, "btnForward")
        Me.btnForward.ForeColor = System.Drawing.Color.White
        Me.btnForward.Name = "btnForward"
        Me.btnForward.TabStop = False
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnForward, resources.GetString("btnForward.ToolTip"))
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'btnRewind
        '
        resources.ApplyResources(Me.btnRewind, "btnRewind")
        Me.btnRewind.ForeColor = System.Drawing.Color.White
        Me.btnRewind.Name = "btnRewind"
        Me.btnRewind.TabStop = False
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnRewind, resources.GetString("btnRewind.ToolTip"))
        Me.btnRewind.UseVisualStyleBackColor = True
        '
        'btDown
        '
        resources.ApplyResources(Me.btDown, "btDown")
        Me.btDown.Name = "btDown"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btDown, resources.GetString("btDown.ToolTip"))
        Me.btDown.UseVisualStyleBackColor = True
        '
        'tmrPlaybackPosition
        '
        Me.tmrPlaybackPosition.Interval = 50
        '
        'lvwSoundInfo
        '
        resources.ApplyResources(Me.lvwSoundInfo, "lvwSoundInfo")
        Me.lvwSoundInfo.BackColor = System.Drawing.Color.GhostWhite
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
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lvwSoundInfo, resources.GetString("lvwSoundInfo.ToolTip"))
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
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.tabPreview)
        Me.TabControl1.Controls.Add(Me.tabSearch)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'tabPreview
        '
        resources.ApplyResources(Me.tabPreview, "tabPreview")
        Me.tabPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.tabPreview.Controls.Add(Me.splFolderFiles)
        Me.tabPreview.Controls.Add(Me.lblFavourites)
        Me.tabPreview.Controls.Add(Me.lblFiles)
        Me.tabPreview.Controls.Add(Me.lstFavourites)
        Me.tabPreview.Controls.Add(Me.btnAdd)
        Me.tabPreview.Controls.Add(Me.lvwSoundInfo)
        Me.tabPreview.Controls.Add(Me.btnRemove)
        Me.tabPreview.Controls.Add(Me.lblDrivesFolders)
        Me.tabPreview.Controls.Add(Me.btDown)
        Me.tabPreview.Controls.Add(Me.btnUp)
        Me.tabPreview.Controls.Add(Me.lblSoundInfo)
        Me.tabPreview.Name = "tabPreview"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.tabPreview, resources.GetString("tabPreview.ToolTip"))
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Name = "btnUp"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnUp, resources.GetString("btnUp.ToolTip"))
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'lblSoundInfo
        '
        resources.ApplyResources(Me.lblSoundInfo, "lblSoundInfo")
        Me.lblSoundInfo.Name = "lblSoundInfo"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblSoundInfo, resources.GetString("lblSoundInfo.ToolTip"))
        '
        'tabSearch
        '
        resources.ApplyResources(Me.tabSearch, "tabSearch")
        Me.tabSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.tabSearch.Controls.Add(Me.cmbFolders)
        Me.tabSearch.Controls.Add(Me.cmbDrives)
        Me.tabSearch.Controls.Add(Me.btnClear)
        Me.tabSearch.Controls.Add(Me.btnSearch)
        Me.tabSearch.Controls.Add(Me.lvwSearchFiles)
        Me.tabSearch.Controls.Add(Me.txtSearchPattern)
        Me.tabSearch.Controls.Add(Me.lblSearchInDrives)
        Me.tabSearch.Controls.Add(Me.lblSearchInFolder)
        Me.tabSearch.Controls.Add(Me.lblSearchInfo)
        Me.tabSearch.Name = "tabSearch"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.tabSearch, resources.GetString("tabSearch.ToolTip"))
        '
        'cmbFolders
        '
        resources.ApplyResources(Me.cmbFolders, "cmbFolders")
        Me.cmbFolders.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbFolders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFolders.FormattingEnabled = True
        Me.cmbFolders.Name = "cmbFolders"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.cmbFolders, resources.GetString("cmbFolders.ToolTip"))
        '
        'cmbDrives
        '
        resources.ApplyResources(Me.cmbDrives, "cmbDrives")
        Me.cmbDrives.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrives.FormattingEnabled = True
        Me.cmbDrives.Name = "cmbDrives"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.cmbDrives, resources.GetString("cmbDrives.ToolTip"))
        '
        'btnClear
        '
        resources.ApplyResources(Me.btnClear, "btnClear")
        Me.btnClear.Name = "btnClear"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnClear, resources.GetString("btnClear.ToolTip"))
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Name = "btnSearch"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.btnSearch, resources.GetString("btnSearch.ToolTip"))
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lvwSearchFiles
        '
        resources.ApplyResources(Me.lvwSearchFiles, "lvwSearchFiles")
        Me.lvwSearchFiles.BackColor = System.Drawing.Color.GhostWhite
        Me.lvwSearchFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.Directory, Me.FileSize, Me.DateCreated})
        Me.lvwSearchFiles.ContextMenuStrip = Me.ctxFileList
        Me.lvwSearchFiles.FullRowSelect = True
        Me.lvwSearchFiles.GridLines = True
        Me.lvwSearchFiles.HideSelection = False
        Me.lvwSearchFiles.Name = "lvwSearchFiles"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lvwSearchFiles, resources.GetString("lvwSearchFiles.ToolTip"))
        Me.lvwSearchFiles.UseCompatibleStateImageBehavior = False
        Me.lvwSearchFiles.View = System.Windows.Forms.View.Details
        '
        'FileName
        '
        resources.ApplyResources(Me.FileName, "FileName")
        '
        'Directory
        '
        resources.ApplyResources(Me.Directory, "Directory")
        '
        'FileSize
        '
        resources.ApplyResources(Me.FileSize, "FileSize")
        '
        'DateCreated
        '
        resources.ApplyResources(Me.DateCreated, "DateCreated")
        '
        'txtSearchPattern
        '
        resources.ApplyResources(Me.txtSearchPattern, "txtSearchPattern")
        Me.txtSearchPattern.BackColor = System.Drawing.Color.GhostWhite
        Me.txtSearchPattern.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchPattern.Name = "txtSearchPattern"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.txtSearchPattern, resources.GetString("txtSearchPattern.ToolTip"))
        '
        'lblSearchInDrives
        '
        resources.ApplyResources(Me.lblSearchInDrives, "lblSearchInDrives")
        Me.lblSearchInDrives.Name = "lblSearchInDrives"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblSearchInDrives, resources.GetString("lblSearchInDrives.ToolTip"))
        '
        'lblSearchInFolder
        '
        resources.ApplyResources(Me.lblSearchInFolder, "lblSearchInFolder")
        Me.lblSearchInFolder.Name = "lblSearchInFolder"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblSearchInFolder, resources.GetString("lblSearchInFolder.ToolTip"))
        '
        'lblSearchInfo
        '
        resources.ApplyResources(Me.lblSearchInfo, "lblSearchInfo")
        Me.lblSearchInfo.Name = "lblSearchInfo"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.lblSearchInfo, resources.GetString("lblSearchInfo.ToolTip"))
        '
        'stbStatus
        '
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.stbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbText, Me.stbProgress})
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Tag = "XC"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.stbStatus, resources.GetString("stbStatus.ToolTip"))
        '
        'stbText
        '
        resources.ApplyResources(Me.stbText, "stbText")
        Me.stbText.Name = "stbText"
        Me.stbText.Spring = True
        '
        'stbProgress
        '
        resources.ApplyResources(Me.stbProgress, "stbProgress")
        Me.stbProgress.Name = "stbProgress"
        Me.stbProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'SoundPreviewSearchToolTip
        '
        Me.SoundPreviewSearchToolTip.AutoPopDelay = 3000
        Me.SoundPreviewSearchToolTip.InitialDelay = 500
        Me.SoundPreviewSearchToolTip.ReshowDelay = 100
        Me.SoundPreviewSearchToolTip.ShowAlways = True
        Me.SoundPreviewSearchToolTip.UseAnimation = False
        Me.SoundPreviewSearchToolTip.UseFading = False
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me.chkAlwaysOnTop, resources.GetString("chkAlwaysOnTop.ToolTip"))
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'SoundPreviewSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.stbStatus)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grpPlayButtons)
        Me.KeyPreview = True
        Me.Name = "SoundPreviewSearch"
        Me.SoundPreviewSearchToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.splFolderFiles.Panel1.ResumeLayout(False)
        Me.splFolderFiles.Panel2.ResumeLayout(False)
        CType(Me.splFolderFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splFolderFiles.ResumeLayout(False)
        Me.ctxFolderList.ResumeLayout(False)
        Me.ctxFileList.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.grpPlayButtons.ResumeLayout(False)
        Me.grpPlayButtons.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabPreview.ResumeLayout(False)
        Me.tabPreview.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tabSearch.PerformLayout()
        Me.stbStatus.ResumeLayout(False)
        Me.stbStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFavourites As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstFavourites As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents grpPlayButtons As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoplay As System.Windows.Forms.CheckBox
    Friend WithEvents lblPlaybackPosition As System.Windows.Forms.Label
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Friend WithEvents btnRewind As System.Windows.Forms.Button
    Friend WithEvents btDown As System.Windows.Forms.Button
    Friend WithEvents tmrPlaybackPosition As System.Windows.Forms.Timer
    Friend WithEvents mnuReplaceSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblDrivesFolders As System.Windows.Forms.Label
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents mnuShowFileInExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFileList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxReplaceSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxAddSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxShowFileInExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowAudioFilesOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents ctxFolderList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxShowFolderInExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvwSoundInfo As System.Windows.Forms.ListView
    Friend WithEvents colTag As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInfo As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPreview As System.Windows.Forms.TabPage
    Friend WithEvents lblSoundInfo As System.Windows.Forms.Label
    Friend WithEvents tabSearch As System.Windows.Forms.TabPage
    Friend WithEvents cmbFolders As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDrives As System.Windows.Forms.ComboBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lvwSearchFiles As System.Windows.Forms.ListView
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Directory As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSearchPattern As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchInfo As System.Windows.Forms.Label
    Friend WithEvents lblSearchInDrives As System.Windows.Forms.Label
    Friend WithEvents lblSearchInFolder As System.Windows.Forms.Label
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents splFolderFiles As System.Windows.Forms.SplitContainer
    Friend WithEvents ExplorerTree1 As Teatro.ClassExplorerTree
    Friend WithEvents lvwPreviewFiles As System.Windows.Forms.ListView
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents stbStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents stbText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stbProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SoundPreviewSearchToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents mnuInsertSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxInsertSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbtnStop As RadioButton
    Friend WithEvents rbtnPause As RadioButton
    Friend WithEvents rbtnPlay As RadioButton
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox
End Class
