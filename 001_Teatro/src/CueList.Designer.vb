<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CueList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CueList))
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
        Dim GridCellInfo7 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo8 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo9 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo10 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo11 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo12 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo13 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo14 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo15 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo16 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo17 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo18 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo19 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo20 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo21 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo22 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo23 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Me.hscCueListChannelNumber = New System.Windows.Forms.HScrollBar()
        Me.SfCueListGrid = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuCueListEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyCuePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasteCuePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveCuePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCueListCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCueListPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCueListRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGetSoundEndTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearSoundEndTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblChannel = New System.Windows.Forms.Label()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        CType(Me.SfCueListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'hscCueListChannelNumber
        '
        resources.ApplyResources(Me.hscCueListChannelNumber, "hscCueListChannelNumber")
        Me.hscCueListChannelNumber.LargeChange = 1
        Me.hscCueListChannelNumber.Maximum = 64
        Me.hscCueListChannelNumber.Minimum = 1
        Me.hscCueListChannelNumber.Name = "hscCueListChannelNumber"
        Me.hscCueListChannelNumber.Value = 1
        '
        'SfCueListGrid
        '
        Me.SfCueListGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
        Me.SfCueListGrid.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle1.Name = "Header"
        GridBaseStyle1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.CellType = "Header"
        GridBaseStyle1.StyleInfo.Font.Bold = False
        GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle1.StyleInfo.Themed = False
        GridBaseStyle1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle2.Name = "Standard"
        GridBaseStyle2.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle2.StyleInfo.Font.Size = 9.0!
        GridBaseStyle2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle2.StyleInfo.Themed = False
        GridBaseStyle3.Name = "Column Header"
        GridBaseStyle3.StyleInfo.BaseStyle = "Header"
        GridBaseStyle3.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle3.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle3.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle3.StyleInfo.Themed = False
        GridBaseStyle4.Name = "Row Header"
        GridBaseStyle4.StyleInfo.BaseStyle = "Header"
        GridBaseStyle4.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle4.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
        GridBaseStyle4.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
        GridBaseStyle4.StyleInfo.Font.Bold = False
        GridBaseStyle4.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle4.StyleInfo.Font.Size = 9.0!
        GridBaseStyle4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle4.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle4.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridBaseStyle4.StyleInfo.Themed = False
        GridBaseStyle4.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.SfCueListGrid.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle1, GridBaseStyle2, GridBaseStyle3, GridBaseStyle4})
        Me.SfCueListGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfCueListGrid.ColCount = 7
        Me.SfCueListGrid.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 30), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 45), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 90), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 90), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 90), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 90), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 90), New Syncfusion.Windows.Forms.Grid.GridColWidth(7, 97)})
        Me.SfCueListGrid.ControllerOptions = Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells
        Me.SfCueListGrid.DefaultGridBorderStyle = Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid
        Me.SfCueListGrid.DefaultRowHeight = 22
        resources.ApplyResources(Me.SfCueListGrid, "SfCueListGrid")
        Me.SfCueListGrid.ForeColor = System.Drawing.SystemColors.ControlText
        GridCellInfo1.Col = -1
        GridCellInfo1.Row = -1
        GridCellInfo1.StyleInfo.Font.Bold = False
        GridCellInfo1.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo1.StyleInfo.Font.Italic = False
        GridCellInfo1.StyleInfo.Font.Size = 9.0!
        GridCellInfo1.StyleInfo.Font.Strikeout = False
        GridCellInfo1.StyleInfo.Font.Underline = False
        GridCellInfo1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo2.Col = -1
        GridCellInfo2.Row = -1
        GridCellInfo2.StyleInfo.Font.Bold = False
        GridCellInfo2.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo2.StyleInfo.Font.Italic = False
        GridCellInfo2.StyleInfo.Font.Size = 9.0!
        GridCellInfo2.StyleInfo.Font.Strikeout = False
        GridCellInfo2.StyleInfo.Font.Underline = False
        GridCellInfo2.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo3.Col = -1
        GridCellInfo3.Row = -1
        GridCellInfo3.StyleInfo.Font.Bold = False
        GridCellInfo3.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo3.StyleInfo.Font.Italic = False
        GridCellInfo3.StyleInfo.Font.Size = 9.0!
        GridCellInfo3.StyleInfo.Font.Strikeout = False
        GridCellInfo3.StyleInfo.Font.Underline = False
        GridCellInfo3.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo4.Col = -1
        GridCellInfo4.Row = -1
        GridCellInfo4.StyleInfo.Font.Bold = False
        GridCellInfo4.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo4.StyleInfo.Font.Italic = False
        GridCellInfo4.StyleInfo.Font.Size = 9.0!
        GridCellInfo4.StyleInfo.Font.Strikeout = False
        GridCellInfo4.StyleInfo.Font.Underline = False
        GridCellInfo4.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo5.Col = -1
        GridCellInfo5.Row = -1
        GridCellInfo5.StyleInfo.Font.Bold = False
        GridCellInfo5.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo5.StyleInfo.Font.Italic = False
        GridCellInfo5.StyleInfo.Font.Size = 9.0!
        GridCellInfo5.StyleInfo.Font.Strikeout = False
        GridCellInfo5.StyleInfo.Font.Underline = False
        GridCellInfo5.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo6.Col = -1
        GridCellInfo6.Row = -1
        GridCellInfo6.StyleInfo.Font.Bold = False
        GridCellInfo6.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo6.StyleInfo.Font.Italic = False
        GridCellInfo6.StyleInfo.Font.Size = 9.0!
        GridCellInfo6.StyleInfo.Font.Strikeout = False
        GridCellInfo6.StyleInfo.Font.Underline = False
        GridCellInfo6.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo7.Col = -1
        GridCellInfo7.Row = -1
        GridCellInfo7.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo7.StyleInfo.Font.Size = 9.0!
        GridCellInfo7.StyleInfo.Text = ""
        GridCellInfo8.Col = 1
        GridCellInfo8.Row = -1
        GridCellInfo8.StyleInfo.CellType = "CheckBox"
        GridCellInfo8.StyleInfo.CellValueType = GetType(Boolean)
        GridCellInfo8.StyleInfo.CheckBoxOptions.CheckedValue = "True"
        GridCellInfo8.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
        GridCellInfo8.StyleInfo.Font.Bold = False
        GridCellInfo8.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo8.StyleInfo.Font.Size = 9.0!
        GridCellInfo8.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo8.StyleInfo.Text = "False"
        GridCellInfo8.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo9.Col = 2
        GridCellInfo9.Row = -1
        GridCellInfo9.StyleInfo.CellType = "TextBox"
        GridCellInfo9.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo9.StyleInfo.Font.Bold = False
        GridCellInfo9.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo9.StyleInfo.Font.Size = 9.0!
        GridCellInfo9.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo9.StyleInfo.MaskEdit.Mask = "99:99:999"
        GridCellInfo9.StyleInfo.Text = "00:00:000"
        GridCellInfo9.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo10.Col = 3
        GridCellInfo10.Row = -1
        GridCellInfo10.StyleInfo.CellType = "ComboBox"
        GridCellInfo10.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo10.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo10.StyleInfo.Font.Size = 9.0!
        GridCellInfo10.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo10.StyleInfo.ReadOnly = False
        GridCellInfo10.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo10.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo11.Col = 4
        GridCellInfo11.Row = -1
        GridCellInfo11.StyleInfo.CellType = "ComboBox"
        GridCellInfo11.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo11.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo11.StyleInfo.Font.Size = 9.0!
        GridCellInfo11.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo11.StyleInfo.ReadOnly = False
        GridCellInfo11.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo11.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo12.Col = 5
        GridCellInfo12.Row = -1
        GridCellInfo12.StyleInfo.CellType = "ComboBox"
        GridCellInfo12.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo12.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo12.StyleInfo.Font.Size = 9.0!
        GridCellInfo12.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo12.StyleInfo.ReadOnly = False
        GridCellInfo12.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo12.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo13.Col = 6
        GridCellInfo13.Row = -1
        GridCellInfo13.StyleInfo.CellType = "ComboBox"
        GridCellInfo13.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo13.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo13.StyleInfo.Font.Size = 9.0!
        GridCellInfo13.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo13.StyleInfo.ReadOnly = False
        GridCellInfo13.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo13.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo14.Col = 7
        GridCellInfo14.Row = -1
        GridCellInfo14.StyleInfo.CellType = "ComboBox"
        GridCellInfo14.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo14.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo14.StyleInfo.Font.Size = 9.0!
        GridCellInfo14.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo14.StyleInfo.ReadOnly = False
        GridCellInfo14.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
        GridCellInfo14.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo15.Col = 0
        GridCellInfo15.Row = 0
        GridCellInfo15.StyleInfo.Font.Bold = False
        GridCellInfo15.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo15.StyleInfo.Text = "#"
        GridCellInfo16.Col = 1
        GridCellInfo16.Row = 0
        GridCellInfo16.StyleInfo.Font.Bold = False
        GridCellInfo16.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo16.StyleInfo.Text = "Active"
        GridCellInfo17.Col = 2
        GridCellInfo17.Row = 0
        GridCellInfo17.StyleInfo.Font.Bold = False
        GridCellInfo17.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo17.StyleInfo.Font.Size = 9.0!
        GridCellInfo17.StyleInfo.Text = "Min:Sec:Msec"
        GridCellInfo18.Col = 3
        GridCellInfo18.Row = 0
        GridCellInfo18.StyleInfo.Font.Bold = False
        GridCellInfo18.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo18.StyleInfo.Font.Size = 9.0!
        GridCellInfo18.StyleInfo.Text = "Function"
        GridCellInfo19.Col = 4
        GridCellInfo19.Row = 0
        GridCellInfo19.StyleInfo.Font.Bold = False
        GridCellInfo19.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo19.StyleInfo.Font.Size = 9.0!
        GridCellInfo19.StyleInfo.Text = "Parameter 1"
        GridCellInfo20.Col = 5
        GridCellInfo20.Row = 0
        GridCellInfo20.StyleInfo.Font.Bold = False
        GridCellInfo20.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo20.StyleInfo.Font.Size = 9.0!
        GridCellInfo20.StyleInfo.Text = "Parameter 2"
        GridCellInfo21.Col = 6
        GridCellInfo21.Row = 0
        GridCellInfo21.StyleInfo.Font.Bold = False
        GridCellInfo21.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo21.StyleInfo.Font.Size = 9.0!
        GridCellInfo21.StyleInfo.Text = "Parameter 3"
        GridCellInfo22.Col = 7
        GridCellInfo22.Row = 0
        GridCellInfo22.StyleInfo.Font.Bold = False
        GridCellInfo22.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo22.StyleInfo.Font.Size = 9.0!
        GridCellInfo22.StyleInfo.Text = "Auto Cue"
        GridCellInfo23.Col = 2
        GridCellInfo23.Row = 1
        GridCellInfo23.StyleInfo.Text = "00:00:000"
        Me.SfCueListGrid.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4, GridCellInfo5, GridCellInfo6, GridCellInfo7, GridCellInfo8, GridCellInfo9, GridCellInfo10, GridCellInfo11, GridCellInfo12, GridCellInfo13, GridCellInfo14, GridCellInfo15, GridCellInfo16, GridCellInfo17, GridCellInfo18, GridCellInfo19, GridCellInfo20, GridCellInfo21, GridCellInfo22, GridCellInfo23})
        Me.SfCueListGrid.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        Me.SfCueListGrid.HScrollPixel = True
        Me.SfCueListGrid.MouseWheelScrollLines = 1
        Me.SfCueListGrid.Name = "SfCueListGrid"
        Me.SfCueListGrid.NumberedColHeaders = False
        Me.SfCueListGrid.Properties.Buttons3D = False
        Me.SfCueListGrid.Properties.FixedLinesColor = System.Drawing.Color.Black
        Me.SfCueListGrid.Properties.GridLineColor = System.Drawing.Color.DarkGray
        Me.SfCueListGrid.ResizeColsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
        Me.SfCueListGrid.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
        Me.SfCueListGrid.RowCount = 20
        Me.SfCueListGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
        Me.SfCueListGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeIntoCode
        Me.SfCueListGrid.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
        Me.SfCueListGrid.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.SfCueListGrid.SmartSizeBox = False
        Me.SfCueListGrid.ThemeName = "SystemTheme"
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfCueListGrid.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfCueListGrid.UseRightToLeftCompatibleTextBox = True
        Me.SfCueListGrid.VerticalThumbTrack = True
        Me.SfCueListGrid.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
        Me.SfCueListGrid.VScrollPixel = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = False
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCueListEdit})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'mnuCueListEdit
        '
        Me.mnuCueListEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyCuePoint, Me.mnuPasteCuePoint, Me.mnuRemoveCuePoint, Me.ToolStripSeparator2, Me.mnuCueListCopy, Me.mnuCueListPaste, Me.mnuCueListRemove, Me.ToolStripSeparator1, Me.mnuGetSoundEndTC, Me.mnuClearSoundEndTC})
        Me.mnuCueListEdit.Name = "mnuCueListEdit"
        resources.ApplyResources(Me.mnuCueListEdit, "mnuCueListEdit")
        '
        'mnuCopyCuePoint
        '
        Me.mnuCopyCuePoint.Name = "mnuCopyCuePoint"
        resources.ApplyResources(Me.mnuCopyCuePoint, "mnuCopyCuePoint")
        '
        'mnuPasteCuePoint
        '
        Me.mnuPasteCuePoint.Name = "mnuPasteCuePoint"
        resources.ApplyResources(Me.mnuPasteCuePoint, "mnuPasteCuePoint")
        '
        'mnuRemoveCuePoint
        '
        Me.mnuRemoveCuePoint.Name = "mnuRemoveCuePoint"
        resources.ApplyResources(Me.mnuRemoveCuePoint, "mnuRemoveCuePoint")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuCueListCopy
        '
        Me.mnuCueListCopy.Name = "mnuCueListCopy"
        resources.ApplyResources(Me.mnuCueListCopy, "mnuCueListCopy")
        '
        'mnuCueListPaste
        '
        Me.mnuCueListPaste.Name = "mnuCueListPaste"
        resources.ApplyResources(Me.mnuCueListPaste, "mnuCueListPaste")
        '
        'mnuCueListRemove
        '
        Me.mnuCueListRemove.Name = "mnuCueListRemove"
        resources.ApplyResources(Me.mnuCueListRemove, "mnuCueListRemove")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuGetSoundEndTC
        '
        resources.ApplyResources(Me.mnuGetSoundEndTC, "mnuGetSoundEndTC")
        Me.mnuGetSoundEndTC.Name = "mnuGetSoundEndTC"
        '
        'mnuClearSoundEndTC
        '
        resources.ApplyResources(Me.mnuClearSoundEndTC, "mnuClearSoundEndTC")
        Me.mnuClearSoundEndTC.Name = "mnuClearSoundEndTC"
        '
        'lblChannel
        '
        resources.ApplyResources(Me.lblChannel, "lblChannel")
        Me.lblChannel.Name = "lblChannel"
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'CueList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.lblChannel)
        Me.Controls.Add(Me.hscCueListChannelNumber)
        Me.Controls.Add(Me.SfCueListGrid)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "CueList"
        CType(Me.SfCueListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents hscCueListChannelNumber As HScrollBar
    Friend WithEvents btnClose As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuCueListEdit As ToolStripMenuItem
    Friend WithEvents mnuCueListCopy As ToolStripMenuItem
    Friend WithEvents mnuCueListPaste As ToolStripMenuItem
    Friend WithEvents mnuCueListRemove As ToolStripMenuItem
    Friend WithEvents mnuGetSoundEndTC As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuClearSoundEndTC As ToolStripMenuItem
    Friend WithEvents mnuCopyCuePoint As ToolStripMenuItem
    Friend WithEvents mnuPasteCuePoint As ToolStripMenuItem
    Friend WithEvents mnuRemoveCuePoint As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents SfCueListGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents lblChannel As Label
    Friend WithEvents chkAlwaysOnTop As CheckBox
End Class
