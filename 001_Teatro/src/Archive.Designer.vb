<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Archive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Archive))
        Me.lstFilelist = New System.Windows.Forms.ListBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFilesToList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFilesFromList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindReplaceFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBackupToFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackupToZipFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTestZIPArchive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIgnoreMissingFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenZIPArchive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuStartRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConformPathsInPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblPlaylistName = New System.Windows.Forms.Label()
        Me.lblPlaylist = New System.Windows.Forms.Label()
        Me.lstConformList = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxRemoveFileFromList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFindReplaceFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivingToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.lblFilelist = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstFilelist
        '
        resources.ApplyResources(Me.lstFilelist, "lstFilelist")
        Me.lstFilelist.BackColor = System.Drawing.Color.GhostWhite
        Me.lstFilelist.FormattingEnabled = True
        Me.lstFilelist.Name = "lstFilelist"
        Me.lstFilelist.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ArchivingToolTip.SetToolTip(Me.lstFilelist, resources.GetString("lstFilelist.ToolTip"))
        Me.lstFilelist.UseTabStops = False
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackup, Me.mnuRestore})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.ArchivingToolTip.SetToolTip(Me.MenuStrip1, resources.GetString("MenuStrip1.ToolTip"))
        '
        'mnuBackup
        '
        resources.ApplyResources(Me.mnuBackup, "mnuBackup")
        Me.mnuBackup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddFilesToList, Me.mnuRemoveFilesFromList, Me.mnuFindReplaceFile, Me.ToolStripSeparator2, Me.mnuBackupToFolder, Me.mnuBackupToZipFile, Me.mnuTestZIPArchive, Me.ToolStripSeparator4, Me.mnuIgnoreMissingFiles, Me.ToolStripSeparator5, Me.mnuCloseBackup})
        Me.mnuBackup.Name = "mnuBackup"
        '
        'mnuAddFilesToList
        '
        resources.ApplyResources(Me.mnuAddFilesToList, "mnuAddFilesToList")
        Me.mnuAddFilesToList.Name = "mnuAddFilesToList"
        '
        'mnuRemoveFilesFromList
        '
        resources.ApplyResources(Me.mnuRemoveFilesFromList, "mnuRemoveFilesFromList")
        Me.mnuRemoveFilesFromList.Name = "mnuRemoveFilesFromList"
        '
        'mnuFindReplaceFile
        '
        resources.ApplyResources(Me.mnuFindReplaceFile, "mnuFindReplaceFile")
        Me.mnuFindReplaceFile.Name = "mnuFindReplaceFile"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'mnuBackupToFolder
        '
        resources.ApplyResources(Me.mnuBackupToFolder, "mnuBackupToFolder")
        Me.mnuBackupToFolder.Name = "mnuBackupToFolder"
        '
        'mnuBackupToZipFile
        '
        resources.ApplyResources(Me.mnuBackupToZipFile, "mnuBackupToZipFile")
        Me.mnuBackupToZipFile.Name = "mnuBackupToZipFile"
        '
        'mnuTestZIPArchive
        '
        resources.ApplyResources(Me.mnuTestZIPArchive, "mnuTestZIPArchive")
        Me.mnuTestZIPArchive.Name = "mnuTestZIPArchive"
        '
        'ToolStripSeparator4
        '
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'mnuIgnoreMissingFiles
        '
        resources.ApplyResources(Me.mnuIgnoreMissingFiles, "mnuIgnoreMissingFiles")
        Me.mnuIgnoreMissingFiles.CheckOnClick = True
        Me.mnuIgnoreMissingFiles.Name = "mnuIgnoreMissingFiles"
        '
        'ToolStripSeparator5
        '
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'mnuCloseBackup
        '
        resources.ApplyResources(Me.mnuCloseBackup, "mnuCloseBackup")
        Me.mnuCloseBackup.Name = "mnuCloseBackup"
        '
        'mnuRestore
        '
        resources.ApplyResources(Me.mnuRestore, "mnuRestore")
        Me.mnuRestore.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenZIPArchive, Me.ToolStripSeparator3, Me.mnuStartRestore, Me.ToolStripSeparator1, Me.mnuConformPathsInPlaylist, Me.ToolStripSeparator6, Me.mnuCloseRestore})
        Me.mnuRestore.Name = "mnuRestore"
        '
        'mnuOpenZIPArchive
        '
        resources.ApplyResources(Me.mnuOpenZIPArchive, "mnuOpenZIPArchive")
        Me.mnuOpenZIPArchive.Name = "mnuOpenZIPArchive"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'mnuStartRestore
        '
        resources.ApplyResources(Me.mnuStartRestore, "mnuStartRestore")
        Me.mnuStartRestore.Name = "mnuStartRestore"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuConformPathsInPlaylist
        '
        resources.ApplyResources(Me.mnuConformPathsInPlaylist, "mnuConformPathsInPlaylist")
        Me.mnuConformPathsInPlaylist.Checked = True
        Me.mnuConformPathsInPlaylist.CheckOnClick = True
        Me.mnuConformPathsInPlaylist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuConformPathsInPlaylist.Name = "mnuConformPathsInPlaylist"
        '
        'ToolStripSeparator6
        '
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'mnuCloseRestore
        '
        resources.ApplyResources(Me.mnuCloseRestore, "mnuCloseRestore")
        Me.mnuCloseRestore.Name = "mnuCloseRestore"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbStatus})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Tag = "XC"
        Me.ArchivingToolTip.SetToolTip(Me.StatusStrip1, resources.GetString("StatusStrip1.ToolTip"))
        '
        'stbStatus
        '
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Spring = True
        '
        'lblPlaylistName
        '
        resources.ApplyResources(Me.lblPlaylistName, "lblPlaylistName")
        Me.lblPlaylistName.BackColor = System.Drawing.Color.GhostWhite
        Me.lblPlaylistName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPlaylistName.Name = "lblPlaylistName"
        Me.ArchivingToolTip.SetToolTip(Me.lblPlaylistName, resources.GetString("lblPlaylistName.ToolTip"))
        '
        'lblPlaylist
        '
        resources.ApplyResources(Me.lblPlaylist, "lblPlaylist")
        Me.lblPlaylist.Name = "lblPlaylist"
        Me.ArchivingToolTip.SetToolTip(Me.lblPlaylist, resources.GetString("lblPlaylist.ToolTip"))
        '
        'lstConformList
        '
        resources.ApplyResources(Me.lstConformList, "lstConformList")
        Me.lstConformList.FormattingEnabled = True
        Me.lstConformList.Name = "lstConformList"
        Me.ArchivingToolTip.SetToolTip(Me.lstConformList, resources.GetString("lstConformList.ToolTip"))
        Me.lstConformList.UseTabStops = False
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxRemoveFileFromList, Me.ctxFindReplaceFile})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ArchivingToolTip.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        'ctxRemoveFileFromList
        '
        resources.ApplyResources(Me.ctxRemoveFileFromList, "ctxRemoveFileFromList")
        Me.ctxRemoveFileFromList.Name = "ctxRemoveFileFromList"
        '
        'ctxFindReplaceFile
        '
        resources.ApplyResources(Me.ctxFindReplaceFile, "ctxFindReplaceFile")
        Me.ctxFindReplaceFile.Name = "ctxFindReplaceFile"
        '
        'ArchivingToolTip
        '
        Me.ArchivingToolTip.AutoPopDelay = 3000
        Me.ArchivingToolTip.InitialDelay = 500
        Me.ArchivingToolTip.ReshowDelay = 100
        Me.ArchivingToolTip.ShowAlways = True
        Me.ArchivingToolTip.UseAnimation = False
        Me.ArchivingToolTip.UseFading = False
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.ArchivingToolTip.SetToolTip(Me.chkAlwaysOnTop, resources.GetString("chkAlwaysOnTop.ToolTip"))
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'lblFilelist
        '
        resources.ApplyResources(Me.lblFilelist, "lblFilelist")
        Me.lblFilelist.Name = "lblFilelist"
        Me.ArchivingToolTip.SetToolTip(Me.lblFilelist, resources.GetString("lblFilelist.ToolTip"))
        '
        'Archive
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.lblFilelist)
        Me.Controls.Add(Me.lstFilelist)
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.lstConformList)
        Me.Controls.Add(Me.lblPlaylist)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblPlaylistName)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Archive"
        Me.ArchivingToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstFilelist As ListBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuBackup As ToolStripMenuItem
    Friend WithEvents mnuAddFilesToList As ToolStripMenuItem
    Friend WithEvents mnuRemoveFilesFromList As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuBackupToZipFile As ToolStripMenuItem
    Friend WithEvents mnuRestore As ToolStripMenuItem
    Friend WithEvents mnuOpenZIPArchive As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuStartRestore As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents stbStatus As ToolStripStatusLabel
    Friend WithEvents lblPlaylistName As Label
    Friend WithEvents lblPlaylist As Label
    Friend WithEvents mnuBackupToFolder As ToolStripMenuItem
    Friend WithEvents mnuConformPathsInPlaylist As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents lstConformList As ListBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuTestZIPArchive As ToolStripMenuItem
    Friend WithEvents mnuFindReplaceFile As ToolStripMenuItem
    Friend WithEvents mnuIgnoreMissingFiles As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuCloseBackup As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuCloseRestore As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ctxRemoveFileFromList As ToolStripMenuItem
    Friend WithEvents ctxFindReplaceFile As ToolStripMenuItem
    Friend WithEvents ArchivingToolTip As ToolTip
    Friend WithEvents chkAlwaysOnTop As CheckBox
    Friend WithEvents lblFilelist As Label
End Class
