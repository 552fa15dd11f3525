<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDRipping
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CDRipping))
        Dim GridBaseStyle1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle3 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle4 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridCellInfo1 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo2 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo3 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo4 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo5 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo6 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Me.grpControl = New System.Windows.Forms.GroupBox()
        Me.rbtnStop = New System.Windows.Forms.RadioButton()
        Me.rbtnPause = New System.Windows.Forms.RadioButton()
        Me.rbtnPlay = New System.Windows.Forms.RadioButton()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.txtPosition = New System.Windows.Forms.TextBox()
        Me.CD_Next = New System.Windows.Forms.Button()
        Me.CD_Forward = New System.Windows.Forms.Button()
        Me.CD_Rewind = New System.Windows.Forms.Button()
        Me.CD_Previous = New System.Windows.Forms.Button()
        Me.cmbCDDrives = New System.Windows.Forms.ComboBox()
        Me.tmrCDDrive = New System.Windows.Forms.Timer(Me.components)
        Me.lblCDDrives = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDrive = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCDTrayOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCDTrayClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtract = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtractSelectedTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllTracks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddTracksToSoundlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddTracknumberToFilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddArtistNameToFilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRetrieveCDInfoFromCDDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SfGridCDTracks = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.grpControl.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SfGridCDTracks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpControl
        '
        resources.ApplyResources(Me.grpControl, "grpControl")
        Me.grpControl.Controls.Add(Me.rbtnStop)
        Me.grpControl.Controls.Add(Me.rbtnPause)
        Me.grpControl.Controls.Add(Me.rbtnPlay)
        Me.grpControl.Controls.Add(Me.lblPosition)
        Me.grpControl.Controls.Add(Me.txtPosition)
        Me.grpControl.Controls.Add(Me.CD_Next)
        Me.grpControl.Controls.Add(Me.CD_Forward)
        Me.grpControl.Controls.Add(Me.CD_Rewind)
        Me.grpControl.Controls.Add(Me.CD_Previous)
        Me.grpControl.ForeColor = System.Drawing.Color.Black
        Me.grpControl.Name = "grpControl"
        Me.grpControl.TabStop = False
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
        'lblPosition
        '
        resources.ApplyResources(Me.lblPosition, "lblPosition")
        Me.lblPosition.Name = "lblPosition"
        '
        'txtPosition
        '
        resources.ApplyResources(Me.txtPosition, "txtPosition")
        Me.txtPosition.BackColor = System.Drawing.Color.GhostWhite
        Me.txtPosition.ForeColor = System.Drawing.Color.Black
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.ReadOnly = True
        '
        'CD_Next
        '
        resources.ApplyResources(Me.CD_Next, "CD_Next")
        Me.CD_Next.ForeColor = System.Drawing.Color.White
        Me.CD_Next.Name = "CD_Next"
        Me.CD_Next.TabStop = False
        Me.CD_Next.UseVisualStyleBackColor = True
        '
        'CD_Forward
        '
        resources.ApplyResources(Me.CD_Forward, "CD_Forward")
        Me.CD_Forward.ForeColor = System.Drawing.Color.White
        Me.CD_Forward.Name = "CD_Forward"
        Me.CD_Forward.TabStop = False
        Me.CD_Forward.UseVisualStyleBackColor = True
        '
        'CD_Rewind
        '
        resources.ApplyResources(Me.CD_Rewind, "CD_Rewind")
        Me.CD_Rewind.ForeColor = System.Drawing.Color.White
        Me.CD_Rewind.Name = "CD_Rewind"
        Me.CD_Rewind.TabStop = False
        Me.CD_Rewind.UseVisualStyleBackColor = True
        '
        'CD_Previous
        '
        resources.ApplyResources(Me.CD_Previous, "CD_Previous")
        Me.CD_Previous.ForeColor = System.Drawing.Color.White
        Me.CD_Previous.Name = "CD_Previous"
        Me.CD_Previous.TabStop = False
        Me.CD_Previous.UseVisualStyleBackColor = True
        '
        'cmbCDDrives
        '
        resources.ApplyResources(Me.cmbCDDrives, "cmbCDDrives")
        Me.cmbCDDrives.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbCDDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCDDrives.ForeColor = System.Drawing.Color.Black
        Me.cmbCDDrives.Name = "cmbCDDrives"
        '
        'tmrCDDrive
        '
        Me.tmrCDDrive.Interval = 1000
        '
        'lblCDDrives
        '
        resources.ApplyResources(Me.lblCDDrives, "lblCDDrives")
        Me.lblCDDrives.Name = "lblCDDrives"
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDrive, Me.mnuExtract})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuDrive
        '
        resources.ApplyResources(Me.mnuDrive, "mnuDrive")
        Me.mnuDrive.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCDTrayOpen, Me.mnuCDTrayClose})
        Me.mnuDrive.Name = "mnuDrive"
        '
        'mnuCDTrayOpen
        '
        resources.ApplyResources(Me.mnuCDTrayOpen, "mnuCDTrayOpen")
        Me.mnuCDTrayOpen.Name = "mnuCDTrayOpen"
        '
        'mnuCDTrayClose
        '
        resources.ApplyResources(Me.mnuCDTrayClose, "mnuCDTrayClose")
        Me.mnuCDTrayClose.Name = "mnuCDTrayClose"
        '
        'mnuExtract
        '
        resources.ApplyResources(Me.mnuExtract, "mnuExtract")
        Me.mnuExtract.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExtractSelectedTrack, Me.mnuAllTracks, Me.mnuAddTracksToSoundlist, Me.ToolStripSeparator2, Me.mnuAddTracknumberToFilename, Me.mnuAddArtistNameToFilename, Me.ToolStripSeparator1, Me.mnuRetrieveCDInfoFromCDDB})
        Me.mnuExtract.Name = "mnuExtract"
        '
        'mnuExtractSelectedTrack
        '
        resources.ApplyResources(Me.mnuExtractSelectedTrack, "mnuExtractSelectedTrack")
        Me.mnuExtractSelectedTrack.Name = "mnuExtractSelectedTrack"
        '
        'mnuAllTracks
        '
        resources.ApplyResources(Me.mnuAllTracks, "mnuAllTracks")
        Me.mnuAllTracks.Name = "mnuAllTracks"
        '
        'mnuAddTracksToSoundlist
        '
        resources.ApplyResources(Me.mnuAddTracksToSoundlist, "mnuAddTracksToSoundlist")
        Me.mnuAddTracksToSoundlist.CheckOnClick = True
        Me.mnuAddTracksToSoundlist.Name = "mnuAddTracksToSoundlist"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'mnuAddTracknumberToFilename
        '
        resources.ApplyResources(Me.mnuAddTracknumberToFilename, "mnuAddTracknumberToFilename")
        Me.mnuAddTracknumberToFilename.CheckOnClick = True
        Me.mnuAddTracknumberToFilename.Name = "mnuAddTracknumberToFilename"
        '
        'mnuAddArtistNameToFilename
        '
        resources.ApplyResources(Me.mnuAddArtistNameToFilename, "mnuAddArtistNameToFilename")
        Me.mnuAddArtistNameToFilename.Checked = True
        Me.mnuAddArtistNameToFilename.CheckOnClick = True
        Me.mnuAddArtistNameToFilename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAddArtistNameToFilename.Name = "mnuAddArtistNameToFilename"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuRetrieveCDInfoFromCDDB
        '
        resources.ApplyResources(Me.mnuRetrieveCDInfoFromCDDB, "mnuRetrieveCDInfoFromCDDB")
        Me.mnuRetrieveCDInfoFromCDDB.Name = "mnuRetrieveCDInfoFromCDDB"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbStatus})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Tag = "XC"
        '
        'stbStatus
        '
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.ActiveLinkColor = System.Drawing.Color.Red
        Me.stbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.stbStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbStatus.ForeColor = System.Drawing.Color.Black
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Spring = True
        '
        'SfGridCDTracks
        '
        resources.ApplyResources(Me.SfGridCDTracks, "SfGridCDTracks")
        Me.SfGridCDTracks.AllowSelection = CType(0, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.SfGridCDTracks.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle1.Name = "Header"
        GridBaseStyle1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle1.StyleInfo.CellType = "Header"
        GridBaseStyle1.StyleInfo.Font.Bold = False
        GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle1.StyleInfo.Text = ""
        GridBaseStyle1.StyleInfo.Themed = False
        GridBaseStyle1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle2.Name = "Standard"
        GridBaseStyle2.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle2.StyleInfo.Font.Size = 9.0!
        GridBaseStyle2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle2.StyleInfo.Themed = False
        GridBaseStyle3.Name = "Column Header"
        GridBaseStyle3.StyleInfo.BaseStyle = "Header"
        GridBaseStyle3.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle3.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle3.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle3.StyleInfo.Themed = False
        GridBaseStyle4.Name = "Row Header"
        GridBaseStyle4.StyleInfo.BaseStyle = "Header"
        GridBaseStyle4.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle4.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle4.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
        GridBaseStyle4.StyleInfo.Font.Bold = False
        GridBaseStyle4.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle4.StyleInfo.Font.Size = 9.0!
        GridBaseStyle4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle4.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle4.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridBaseStyle4.StyleInfo.Themed = False
        GridBaseStyle4.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.SfGridCDTracks.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle1, GridBaseStyle2, GridBaseStyle3, GridBaseStyle4})
        Me.SfGridCDTracks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfGridCDTracks.ColCount = 2
        Me.SfGridCDTracks.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 30), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 300), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 60)})
        Me.SfGridCDTracks.ControllerOptions = CType(65, Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.SfGridCDTracks.DefaultGridBorderStyle = CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle)
        Me.SfGridCDTracks.DefaultRowHeight = 22
        Me.SfGridCDTracks.EnterKeyBehavior = CType(3, Syncfusion.Windows.Forms.Grid.GridDirectionType)
        Me.SfGridCDTracks.ForeColor = System.Drawing.SystemColors.ControlText
        GridCellInfo1.Col = -1
        GridCellInfo1.Row = -1
        GridCellInfo1.StyleInfo.Font.Bold = False
        GridCellInfo1.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo1.StyleInfo.Font.Italic = False
        GridCellInfo1.StyleInfo.Font.Size = 9.0!
        GridCellInfo1.StyleInfo.Font.Strikeout = False
        GridCellInfo1.StyleInfo.Font.Underline = False
        GridCellInfo1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo1.StyleInfo.Text = ""
        GridCellInfo2.Col = 1
        GridCellInfo2.Row = -1
        GridCellInfo2.StyleInfo.CellType = "Static"
        GridCellInfo2.StyleInfo.CellValueType = GetType(String)
        GridCellInfo2.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo2.StyleInfo.Font.Size = 9.0!
        GridCellInfo2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridCellInfo2.StyleInfo.Text = ""
        GridCellInfo2.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo3.Col = 2
        GridCellInfo3.Row = -1
        GridCellInfo3.StyleInfo.CellType = "Static"
        GridCellInfo3.StyleInfo.CellValueType = GetType(String)
        GridCellInfo3.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Editable
        GridCellInfo3.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo3.StyleInfo.Font.Size = 9.0!
        GridCellInfo3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo3.StyleInfo.ReadOnly = False
        GridCellInfo3.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo3.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo4.Col = 0
        GridCellInfo4.Row = 0
        GridCellInfo4.StyleInfo.Font.Bold = False
        GridCellInfo4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo4.StyleInfo.MergeCell = Syncfusion.Windows.Forms.Grid.GridMergeCellDirection.None
        GridCellInfo4.StyleInfo.Text = "#"
        GridCellInfo5.Col = 1
        GridCellInfo5.Row = 0
        GridCellInfo5.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridCellInfo5.StyleInfo.Text = "Description"
        GridCellInfo6.Col = 2
        GridCellInfo6.Row = 0
        GridCellInfo6.StyleInfo.Font.Bold = False
        GridCellInfo6.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo6.StyleInfo.Font.Size = 9.0!
        GridCellInfo6.StyleInfo.Text = "Length"
        Me.SfGridCDTracks.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4, GridCellInfo5, GridCellInfo6})
        Me.SfGridCDTracks.HorizontalThumbTrack = True
        Me.SfGridCDTracks.Name = "SfGridCDTracks"
        Me.SfGridCDTracks.NumberedColHeaders = False
        Me.SfGridCDTracks.Properties.Buttons3D = False
        Me.SfGridCDTracks.Properties.FixedLinesColor = System.Drawing.Color.Black
        Me.SfGridCDTracks.Properties.GridLineColor = System.Drawing.Color.Gainsboro
        Me.SfGridCDTracks.Properties.ResizingCellsLinesColor = System.Drawing.Color.DarkGray
        Me.SfGridCDTracks.ResizeColsBehavior = CType(2, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.SfGridCDTracks.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
        Me.SfGridCDTracks.RowCount = 0
        Me.SfGridCDTracks.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
        Me.SfGridCDTracks.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
        Me.SfGridCDTracks.SerializeCellsBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior)
        Me.SfGridCDTracks.ShowCurrentCellBorderBehavior = CType(1, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.SfGridCDTracks.SmartSizeBox = False
        Me.SfGridCDTracks.ThemeName = "SystemTheme"
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridCDTracks.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridCDTracks.UseRightToLeftCompatibleTextBox = True
        Me.SfGridCDTracks.VerticalThumbTrack = True
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'CDRipping
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.SfGridCDTracks)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblCDDrives)
        Me.Controls.Add(Me.cmbCDDrives)
        Me.Controls.Add(Me.grpControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CDRipping"
        Me.grpControl.ResumeLayout(False)
        Me.grpControl.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.SfGridCDTracks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpControl As System.Windows.Forms.GroupBox
    Friend WithEvents CD_Forward As System.Windows.Forms.Button
    Friend WithEvents CD_Rewind As System.Windows.Forms.Button
    Friend WithEvents CD_Previous As System.Windows.Forms.Button
    Friend WithEvents CD_Next As System.Windows.Forms.Button
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents cmbCDDrives As System.Windows.Forms.ComboBox
    Friend WithEvents tmrCDDrive As System.Windows.Forms.Timer
    Friend WithEvents lblCDDrives As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuDrive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCDTrayOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCDTrayClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtract As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtractSelectedTrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stbStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuAllTracks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddTracksToSoundlist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRetrieveCDInfoFromCDDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbtnStop As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPause As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPlay As System.Windows.Forms.RadioButton
    Friend WithEvents mnuAddTracknumberToFilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddArtistNameToFilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridCDTracks As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox
End Class
