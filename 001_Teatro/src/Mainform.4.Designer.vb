Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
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
        Dim GridCellInfo24 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo25 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo26 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Me.SfGridLogging.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 40), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 150), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 150), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 80), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 80), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 80), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 150)})
        Me.SfGridLogging.ControllerOptions = CType((Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells _
            Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.DragColumnHeader), Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.SfGridLogging.DefaultGridBorderStyle = Syncfusion.Windows.Forms.Grid.GridBorderStyle.None
        Me.SfGridLogging.DefaultRowHeight = 22
        resources.ApplyResources(Me.SfGridLogging, "SfGridLogging")
        Me.SfGridLogging.EnterKeyBehavior = Syncfusion.Windows.Forms.Grid.GridDirectionType.None
        Me.SfGridLogging.ForeColor = System.Drawing.SystemColors.ControlText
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
        GridCellInfo4.StyleInfo.Text = ""
        GridCellInfo5.Col = 1
        GridCellInfo5.Row = -1
        GridCellInfo5.StyleInfo.CellType = "TextBox"
        GridCellInfo5.StyleInfo.CellValueType = GetType(String)
        GridCellInfo5.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo5.StyleInfo.Font.Size = 9.0!
        GridCellInfo5.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo5.StyleInfo.Text = ""
        GridCellInfo5.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo6.Col = 2
        GridCellInfo6.Row = -1
        GridCellInfo6.StyleInfo.CellType = "TextBox"
        GridCellInfo6.StyleInfo.CellValueType = GetType(String)
        GridCellInfo6.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Editable
        GridCellInfo6.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo6.StyleInfo.Font.Size = 9.0!
        GridCellInfo6.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo6.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridCellInfo6.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo7.Col = 3
        GridCellInfo7.Row = -1
        GridCellInfo7.StyleInfo.CellType = "TextBox"
        GridCellInfo7.StyleInfo.CellValueType = GetType(String)
        GridCellInfo7.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Editable
        GridCellInfo7.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo7.StyleInfo.Font.Size = 9.0!
        GridCellInfo7.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo7.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridCellInfo7.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo8.Col = 4
        GridCellInfo8.Row = -1
        GridCellInfo8.StyleInfo.CellType = "TextBox"
        GridCellInfo8.StyleInfo.CellValueType = GetType(String)
        GridCellInfo8.StyleInfo.CheckBoxOptions.CheckedValue = "True"
        GridCellInfo8.StyleInfo.CheckBoxOptions.FlatLook = True
        GridCellInfo8.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
        GridCellInfo8.StyleInfo.Font.Bold = False
        GridCellInfo8.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo8.StyleInfo.Font.Size = 9.0!
        GridCellInfo8.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo8.StyleInfo.Text = ""
        GridCellInfo8.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo9.Col = 5
        GridCellInfo9.Row = -1
        GridCellInfo9.StyleInfo.CellType = "TextBox"
        GridCellInfo9.StyleInfo.CellValueType = GetType(String)
        GridCellInfo9.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Editable
        GridCellInfo9.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo9.StyleInfo.Font.Size = 9.0!
        GridCellInfo9.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo9.StyleInfo.ReadOnly = False
        GridCellInfo9.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridCellInfo9.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo10.Col = 6
        GridCellInfo10.Row = -1
        GridCellInfo10.StyleInfo.CellType = "TextBox"
        GridCellInfo10.StyleInfo.CellValueType = GetType(String)
        GridCellInfo10.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Editable
        GridCellInfo10.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo10.StyleInfo.Font.Size = 9.0!
        GridCellInfo10.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo10.StyleInfo.ReadOnly = False
        GridCellInfo10.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
        GridCellInfo10.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo11.Col = 0
        GridCellInfo11.Row = 0
        GridCellInfo11.StyleInfo.Font.Bold = False
        GridCellInfo11.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo11.StyleInfo.MergeCell = Syncfusion.Windows.Forms.Grid.GridMergeCellDirection.None
        GridCellInfo11.StyleInfo.Text = "No."
        GridCellInfo12.Col = 1
        GridCellInfo12.Row = 0
        GridCellInfo12.StyleInfo.Text = "Artist"
        GridCellInfo13.Col = 2
        GridCellInfo13.Row = 0
        GridCellInfo13.StyleInfo.Text = "Title"
        GridCellInfo14.Col = 3
        GridCellInfo14.Row = 0
        GridCellInfo14.StyleInfo.Text = "Date"
        GridCellInfo15.Col = 4
        GridCellInfo15.Row = 0
        GridCellInfo15.StyleInfo.Font.Bold = False
        GridCellInfo15.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo15.StyleInfo.Text = "Time"
        GridCellInfo16.Col = 5
        GridCellInfo16.Row = 0
        GridCellInfo16.StyleInfo.Font.Bold = False
        GridCellInfo16.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo16.StyleInfo.Font.Size = 9.0!
        GridCellInfo16.StyleInfo.Text = "Length"
        GridCellInfo17.Col = 6
        GridCellInfo17.Row = 0
        GridCellInfo17.StyleInfo.Font.Bold = False
        GridCellInfo17.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo17.StyleInfo.Font.Size = 9.0!
        GridCellInfo17.StyleInfo.Text = "Notes"
        GridCellInfo18.Col = 2
        GridCellInfo18.Row = 1
        GridCellInfo19.Col = 4
        GridCellInfo19.Row = 1
        GridCellInfo20.Col = 6
        GridCellInfo20.Row = 1
        GridCellInfo20.StyleInfo.Font.Size = 9.0!
        GridCellInfo21.Col = 2
        GridCellInfo21.Row = 2
        GridCellInfo22.Col = 4
        GridCellInfo22.Row = 2
        GridCellInfo23.Col = 2
        GridCellInfo23.Row = 3
        GridCellInfo24.Col = 4
        GridCellInfo24.Row = 3
        GridCellInfo25.Col = 2
        GridCellInfo25.Row = 4
        GridCellInfo26.Col = 4
        GridCellInfo26.Row = 4
        Me.SfGridLogging.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4, GridCellInfo5, GridCellInfo6, GridCellInfo7, GridCellInfo8, GridCellInfo9, GridCellInfo10, GridCellInfo11, GridCellInfo12, GridCellInfo13, GridCellInfo14, GridCellInfo15, GridCellInfo16, GridCellInfo17, GridCellInfo18, GridCellInfo19, GridCellInfo20, GridCellInfo21, GridCellInfo22, GridCellInfo23, GridCellInfo24, GridCellInfo25, GridCellInfo26})
        Me.SfGridLogging.Name = "SfGridLogging"
        Me.SfGridLogging.NumberedColHeaders = False
        Me.SfGridLogging.Properties.Buttons3D = False
        Me.SfGridLogging.Properties.FixedLinesColor = System.Drawing.Color.Black
        Me.SfGridLogging.Properties.GridLineColor = System.Drawing.Color.Gainsboro
        Me.SfGridLogging.Properties.ResizingCellsLinesColor = System.Drawing.Color.DarkGray
        Me.SfGridLogging.ResizeColsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.InsideGrid
        Me.SfGridLogging.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
        Me.SfGridLogging.RowCount = 50
        Me.SfGridLogging.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
        Me.SfGridLogging.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
        Me.SfGridLogging.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.None
        Me.SfGridLogging.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.SfGridLogging.SmartSizeBox = False
        Me.SfGridLogging.ThemeName = "SystemTheme"
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGridLogging.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGridLogging.UseRightToLeftCompatibleTextBox = True
        Me.SfGridLogging.VerticalThumbTrack = True
        '
        'SfTrackBar_GridRowHeight
        '
        resources.ApplyResources(Me.SfTrackBar_GridRowHeight, "SfTrackBar_GridRowHeight")
        Me.SfTrackBar_GridRowHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.SfTrackBar_GridRowHeight.BeforeTouchSize = New System.Drawing.Size(150, 20)
        Me.SfTrackBar_GridRowHeight.ButtonColor = System.Drawing.Color.Gray
        Me.SfTrackBar_GridRowHeight.ButtonSignColor = System.Drawing.Color.SlateGray
        Me.SfTrackBar_GridRowHeight.CanApplyTheme = False
        Me.SfTrackBar_GridRowHeight.CanOverrideStyle = True
        Me.SfTrackBar_GridRowHeight.ChannelHeight = 2
        Me.SfTrackBar_GridRowHeight.ForeColor = System.Drawing.Color.SlateGray
        Me.SfTrackBar_GridRowHeight.HighlightedButtonColor = System.Drawing.Color.DimGray
        Me.SfTrackBar_GridRowHeight.Name = "SfTrackBar_GridRowHeight"
        Me.SfTrackBar_GridRowHeight.PushedButtonEndColor = System.Drawing.Color.DimGray
        Me.SfTrackBar_GridRowHeight.ShowFocusRect = False
        Me.SfTrackBar_GridRowHeight.SliderSize = New System.Drawing.Size(10, 14)
        Me.SfTrackBar_GridRowHeight.Style = Syncfusion.Windows.Forms.Tools.TrackBarEx.Theme.VS2010
        Me.SfTrackBar_GridRowHeight.ThemeName = "Metro"
        Me.SfTrackBar_GridRowHeight.ThemeStyle.ShowDivider = False
        Me.SfTrackBar_GridRowHeight.TimerInterval = 100
        Me.SfTrackBar_GridRowHeight.TrackBarGradientEnd = System.Drawing.Color.Gray
        Me.SfTrackBar_GridRowHeight.TrackBarGradientStart = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SfTrackBar_GridRowHeight.Value = 24
        '
        'lblRowHeight
        '
        resources.ApplyResources(Me.lblRowHeight, "lblRowHeight")
        Me.lblRowHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblRowHeight.ForeColor = System.Drawing.Color.SlateGray
        Me.lblRowHeight.Name = "lblRowHeight"
        '
        'XKeysReader
        '
        Me.XKeysReader.Interval = 20
        '
        'COMPort1
        '
        Me.COMPort1.Handshake = System.IO.Ports.Handshake.RequestToSend
        '
        'MIDITimer
        '
        Me.MIDITimer.Interval = 50
        '
        'XKeysTimer
        '
        Me.XKeysTimer.Enabled = True
        '
        'Com1Timer
        '
        Me.Com1Timer.Interval = 10
        '
        'KeyRepeatTimer
        '
        Me.KeyRepeatTimer.Interval = 1000
        '
        'MousePosTimer
        '
        Me.MousePosTimer.Interval = 10
        '
        'MIDIStopTimer
        '
        Me.MIDIStopTimer.Interval = 250
        '
        'COMPort2
        '
        Me.COMPort2.Handshake = System.IO.Ports.Handshake.RequestToSend
        '
        'Com2Timer
        '
        Me.Com2Timer.Interval = 10
        '
        'GPOTimer
        '
        Me.GPOTimer.Interval = 50
        '
        'SoundListTimer
        '
        Me.SoundListTimer.Interval = 250
        '
        'T3_SoundListTimer
        '
        Me.T3_SoundListTimer.Interval = 250
        '
        'SoundStopTimer
        '
        Me.SoundStopTimer.Interval = 50
        '
        'SfGridContextMenu_Headline
        '
        Me.SfGridContextMenu_Headline.BackColor = System.Drawing.SystemColors.Control
        Me.SfGridContextMenu_Headline.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.SfGridContextMenu_Headline, "SfGridContextMenu_Headline")
        Me.SfGridContextMenu_Headline.ForeColor = System.Drawing.Color.Gray
        Me.SfGridContextMenu_Headline.Name = "SfGridContextMenu_Headline"
        Me.SfGridContextMenu_Headline.ReadOnly = True
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        resources.ApplyResources(Me.ToolStripSeparator58, "ToolStripSeparator58")
        '
        'SfGridContextMenu_OpenSound
        '
        Me.SfGridContextMenu_OpenSound.BackColor = System.Drawing.SystemColors.Control
        Me.SfGridContextMenu_OpenSound.Name = "SfGridContextMenu_OpenSound"
        resources.ApplyResources(Me.SfGridContextMenu_OpenSound, "SfGridContextMenu_OpenSound")
        '
        'SfGridContextMenu_SoundPreviewSearch
        '
        Me.SfGridContextMenu_SoundPreviewSearch.Name = "SfGridContextMenu_SoundPreviewSearch"
        resources.ApplyResources(Me.SfGridContextMenu_SoundPreviewSearch, "SfGridContextMenu_SoundPreviewSearch")
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        resources.ApplyResources(Me.ToolStripSeparator59, "ToolStripSeparator59")
        '
        'SfGridContextMenu_ChannelOptions
        '
        Me.SfGridContextMenu_ChannelOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SfGridContextMenu_CutChannel, Me.SfGridContextMenu_CopyChannel, Me.SfGridContextMenu_InsertChannel, Me.SfGridContextMenu_PasteChannel, Me.SfGridContextMenu_ResetChannel, Me.SfGridContextMenu_MoveUpChannel, Me.SfGridContextMenu_MoveDownChannel})
        Me.SfGridContextMenu_ChannelOptions.Name = "SfGridContextMenu_ChannelOptions"
        resources.ApplyResources(Me.SfGridContextMenu_ChannelOptions, "SfGridContextMenu_ChannelOptions")
        '
        'SfGridContextMenu_CutChannel
        '
        Me.SfGridContextMenu_CutChannel.Name = "SfGridContextMenu_CutChannel"
        resources.ApplyResources(Me.SfGridContextMenu_CutChannel, "SfGridContextMenu_CutChannel")
        '
        'SfGridContextMenu_CopyChannel
        '
        Me.SfGridContextMenu_CopyChannel.Name = "SfGridContextMenu_CopyChannel"
        resources.ApplyResources(Me.SfGridContextMenu_CopyChannel, "SfGridContextMenu_CopyChannel")
        '
        'SfGridContextMenu_InsertChannel
        '
        Me.SfGridContextMenu_InsertChannel.Name = "SfGridContextMenu_InsertChannel"
        resources.ApplyResources(Me.SfGridContextMenu_InsertChannel, "SfGridContextMenu_InsertChannel")
        '
        'SfGridContextMenu_PasteChannel
        '
        Me.SfGridContextMenu_PasteChannel.Name = "SfGridContextMenu_PasteChannel"
        resources.ApplyResources(Me.SfGridContextMenu_PasteChannel, "SfGridContextMenu_PasteChannel")
        '
        'SfGridContextMenu_ResetChannel
        '
        Me.SfGridContextMenu_ResetChannel.Name = "SfGridContextMenu_ResetChannel"
        resources.ApplyResources(Me.SfGridContextMenu_ResetChannel, "SfGridContextMenu_ResetChannel")
        '
        'SfGridContextMenu_MoveUpChannel
        '
        Me.SfGridContextMenu_MoveUpChannel.Name = "SfGridContextMenu_MoveUpChannel"
        resources.ApplyResources(Me.SfGridContextMenu_MoveUpChannel, "SfGridContextMenu_MoveUpChannel")
        '
        'SfGridContextMenu_MoveDownChannel
        '
        Me.SfGridContextMenu_MoveDownChannel.Name = "SfGridContextMenu_MoveDownChannel"
        resources.ApplyResources(Me.SfGridContextMenu_MoveDownChannel, "SfGridContextMenu_MoveDownChannel")
        '
        'SfGridContextMenu_GPIOOptions
        '
        Me.SfGridContextMenu_GPIOOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SfGridContextMenu_CutGPIO, Me.SfGridContextMenu_CopyGPIO, Me.SfGridContextMenu_PasteGPIO, Me.SfGridContextMenu_ResetGPIO, Me.SfGridContextMenu_MoveUpGPIO, Me.SfGridContextMenu_MoveDownGPIO})
        Me.SfGridContextMenu_GPIOOptions.Name = "SfGridContextMenu_GPIOOptions"
        resources.ApplyResources(Me.SfGridContextMenu_GPIOOptions, "SfGridContextMenu_GPIOOptions")
        '
        'SfGridContextMenu_CutGPIO
        '
        Me.SfGridContextMenu_CutGPIO.Name = "SfGridContextMenu_CutGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_CutGPIO, "SfGridContextMenu_CutGPIO")
        '
        'SfGridContextMenu_CopyGPIO
        '
        Me.SfGridContextMenu_CopyGPIO.Name = "SfGridContextMenu_CopyGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_CopyGPIO, "SfGridContextMenu_CopyGPIO")
        '
        'SfGridContextMenu_PasteGPIO
        '
        Me.SfGridContextMenu_PasteGPIO.Name = "SfGridContextMenu_PasteGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_PasteGPIO, "SfGridContextMenu_PasteGPIO")
        '
        'SfGridContextMenu_ResetGPIO
        '
        Me.SfGridContextMenu_ResetGPIO.Name = "SfGridContextMenu_ResetGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_ResetGPIO, "SfGridContextMenu_ResetGPIO")
        '
        'SfGridContextMenu_MoveUpGPIO
        '
        Me.SfGridContextMenu_MoveUpGPIO.Name = "SfGridContextMenu_MoveUpGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_MoveUpGPIO, "SfGridContextMenu_MoveUpGPIO")
        '
        'SfGridContextMenu_MoveDownGPIO
        '
        Me.SfGridContextMenu_MoveDownGPIO.Name = "SfGridContextMenu_MoveDownGPIO"
        resources.ApplyResources(Me.SfGridContextMenu_MoveDownGPIO, "SfGridContextMenu_MoveDownGPIO")
        '
        'SfGridContextMenu_InfoOptions
        '
        Me.SfGridContextMenu_InfoOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SfGridContextMenu_CutInfo, Me.SfGridContextMenu_CopyInfo, Me.SfGridContextMenu_PasteInfo, Me.SfGridContextMenu_ClearInfo})
        Me.SfGridContextMenu_InfoOptions.Name = "SfGridContextMenu_InfoOptions"
        resources.ApplyResources(Me.SfGridContextMenu_InfoOptions, "SfGridContextMenu_InfoOptions")
        '
        'SfGridContextMenu_CutInfo
        '
        Me.SfGridContextMenu_CutInfo.Name = "SfGridContextMenu_CutInfo"
        resources.ApplyResources(Me.SfGridContextMenu_CutInfo, "SfGridContextMenu_CutInfo")
        '
        'SfGridContextMenu_CopyInfo
        '
        Me.SfGridContextMenu_CopyInfo.Name = "SfGridContextMenu_CopyInfo"
        resources.ApplyResources(Me.SfGridContextMenu_CopyInfo, "SfGridContextMenu_CopyInfo")
        '
        'SfGridContextMenu_PasteInfo
        '
        Me.SfGridContextMenu_PasteInfo.Name = "SfGridContextMenu_PasteInfo"
        resources.ApplyResources(Me.SfGridContextMenu_PasteInfo, "SfGridContextMenu_PasteInfo")
        '
        'SfGridContextMenu_ClearInfo
        '
        Me.SfGridContextMenu_ClearInfo.Name = "SfGridContextMenu_ClearInfo"
        resources.ApplyResources(Me.SfGridContextMenu_ClearInfo, "SfGridContextMenu_ClearInfo")
        '
        'SfGridContextMenu_GridOptions
        '
        Me.SfGridContextMenu_GridOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SfGridContextMenu_ChangeFont, Me.SfGridContextMenu_ColumnSetup, Me.SfGridContextMenu_VerticalSlider, Me.SfGridContextMenu_PixelScrolling, Me.SfGridContextMenu_StatusHint, Me.SfGridContextMenu_FC_Menu})
        Me.SfGridContextMenu_GridOptions.Name = "SfGridContextMenu_GridOptions"
        resources.ApplyResources(Me.SfGridContextMenu_GridOptions, "SfGridContextMenu_GridOptions")
        '
        'SfGridContextMenu_ChangeFont
        '
        Me.SfGridContextMenu_ChangeFont.Name = "SfGridContextMenu_ChangeFont"
        resources.ApplyResources(Me.SfGridContextMenu_ChangeFont, "SfGridContextMenu_ChangeFont")
        '
        'SfGridContextMenu_ColumnSetup
        '
        Me.SfGridContextMenu_ColumnSetup.Name = "SfGridContextMenu_ColumnSetup"
        resources.ApplyResources(Me.SfGridContextMenu_ColumnSetup, "SfGridContextMenu_ColumnSetup")
        '
        'SfGridContextMenu_VerticalSlider
        '
        Me.SfGridContextMenu_VerticalSlider.Checked = True
        Me.SfGridContextMenu_VerticalSlider.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SfGridContextMenu_VerticalSlider.Name = "SfGridContextMenu_VerticalSlider"
        resources.ApplyResources(Me.SfGridContextMenu_VerticalSlider, "SfGridContextMenu_VerticalSlider")
        '
        'SfGridContextMenu_PixelScrolling
        '
        Me.SfGridContextMenu_PixelScrolling.Checked = True
        Me.SfGridContextMenu_PixelScrolling.CheckOnClick = True
        Me.SfGridContextMenu_PixelScrolling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SfGridContextMenu_PixelScrolling.Name = "SfGridContextMenu_PixelScrolling"
        resources.ApplyResources(Me.SfGridContextMenu_PixelScrolling, "SfGridContextMenu_PixelScrolling")
        '
        'SfGridContextMenu_StatusHint
        '
        Me.SfGridContextMenu_StatusHint.CheckOnClick = True
        Me.SfGridContextMenu_StatusHint.Name = "SfGridContextMenu_StatusHint"
        resources.ApplyResources(Me.SfGridContextMenu_StatusHint, "SfGridContextMenu_StatusHint")
        '
        'SfGridContextMenu_FC_Menu
        '
        Me.SfGridContextMenu_FC_Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SfGridContextMenu_FrozenColumns})
        Me.SfGridContextMenu_FC_Menu.Name = "SfGridContextMenu_FC_Menu"
        resources.ApplyResources(Me.SfGridContextMenu_FC_Menu, "SfGridContextMenu_FC_Menu")
        '
        'SfGridContextMenu_FrozenColumns
        '
        Me.SfGridContextMenu_FrozenColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.SfGridContextMenu_FrozenColumns, "SfGridContextMenu_FrozenColumns")
        Me.SfGridContextMenu_FrozenColumns.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.SfGridContextMenu_FrozenColumns.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.SfGridContextMenu_FrozenColumns.MetroColor = System.Drawing.Color.Silver
        Me.SfGridContextMenu_FrozenColumns.Name = "SfGridContextMenu_FrozenColumns"
        Me.SfGridContextMenu_FrozenColumns.Style = Syncfusion.Windows.Forms.Tools.ToolStripExStyle.Metro
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        resources.ApplyResources(Me.ToolStripSeparator60, "ToolStripSeparator60")
        '
        'SfGridContextMenu_CueList
        '
        Me.SfGridContextMenu_CueList.Name = "SfGridContextMenu_CueList"
        resources.ApplyResources(Me.SfGridContextMenu_CueList, "SfGridContextMenu_CueList")
        '
        'SfGridContextMenu_MIDIMatrix
        '
        Me.SfGridContextMenu_MIDIMatrix.Name = "SfGridContextMenu_MIDIMatrix"
        resources.ApplyResources(Me.SfGridContextMenu_MIDIMatrix, "SfGridContextMenu_MIDIMatrix")
        '
        'SfGridContextMenu_RangeEditor
        '
        Me.SfGridContextMenu_RangeEditor.Name = "SfGridContextMenu_RangeEditor"
        resources.ApplyResources(Me.SfGridContextMenu_RangeEditor, "SfGridContextMenu_RangeEditor")
        '
        'SfGridColumnContextMenu_Headline
        '
        Me.SfGridColumnContextMenu_Headline.BackColor = System.Drawing.SystemColors.Control
        Me.SfGridColumnContextMenu_Headline.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.SfGridColumnContextMenu_Headline, "SfGridColumnContextMenu_Headline")
        Me.SfGridColumnContextMenu_Headline.ForeColor = System.Drawing.Color.Gray
        Me.SfGridColumnContextMenu_Headline.Name = "SfGridColumnContextMenu_Headline"
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        resources.ApplyResources(Me.ToolStripSeparator61, "ToolStripSeparator61")
        '
        'SfGridColumnContextMenu_Font
        '
        resources.ApplyResources(Me.SfGridColumnContextMenu_Font, "SfGridColumnContextMenu_Font")
        Me.SfGridColumnContextMenu_Font.Name = "SfGridColumnContextMenu_Font"
        '
        'SfGridColumnContextMenu_FontColor
        '
        resources.ApplyResources(Me.SfGridColumnContextMenu_FontColor, "SfGridColumnContextMenu_FontColor")
        Me.SfGridColumnContextMenu_FontColor.Name = "SfGridColumnContextMenu_FontColor"
        '
        'SfGridColumnContextMenu_BackColor
        '
        resources.ApplyResources(Me.SfGridColumnContextMenu_BackColor, "SfGridColumnContextMenu_BackColor")
        Me.SfGridColumnContextMenu_BackColor.Name = "SfGridColumnContextMenu_BackColor"
        '
        'ToolStripSeparator62
        '
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        resources.ApplyResources(Me.ToolStripSeparator62, "ToolStripSeparator62")
        '
        'SfGridColumnContextMenu_HideColumn
        '
        Me.SfGridColumnContextMenu_HideColumn.Name = "SfGridColumnContextMenu_HideColumn"
        resources.ApplyResources(Me.SfGridColumnContextMenu_HideColumn, "SfGridColumnContextMenu_HideColumn")
        '
        'SfGridColumnContextMenu_ResetColumnStyle
        '
        resources.ApplyResources(Me.SfGridColumnContextMenu_ResetColumnStyle, "SfGridColumnContextMenu_ResetColumnStyle")
        Me.SfGridColumnContextMenu_ResetColumnStyle.Name = "SfGridColumnContextMenu_ResetColumnStyle"
        '
        'SfGridColumnContextMenu_ResetAllColumnStyles
        '
        resources.ApplyResources(Me.SfGridColumnContextMenu_ResetAllColumnStyles, "SfGridColumnContextMenu_ResetAllColumnStyles")
        Me.SfGridColumnContextMenu_ResetAllColumnStyles.Name = "SfGridColumnContextMenu_ResetAllColumnStyles"
        '
        'SfGrid_HostedSoundlistTimer
        '
        Me.SfGrid_HostedSoundlistTimer.Interval = 250
        '
        'VisualStyler1
        '
        Me.VisualStyler1.EnableAeroTransitions = False
        Me.VisualStyler1.HookVisualStyles = True
        Me.VisualStyler1.HostForm = Me
        Me.VisualStyler1.License = CType(resources.GetObject("VisualStyler1.License"), SkinSoft.VisualStyler.Licensing.VisualStylerLicense)
        Me.VisualStyler1.ShadowStyle = SkinSoft.VisualStyler.ShadowStyle.Aero
        Me.VisualStyler1.ShowFocusCues = False
        Me.VisualStyler1.TextShadowVisible = False
        Me.VisualStyler1.ToolStripStyle = SkinSoft.VisualStyler.ToolStripRenderStyle.Automatic
        Me.VisualStyler1.UseSystemFonts = True
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.SfTrackBar_GridRowHeight)
        Me.Controls.Add(Me.lblRowHeight)
        Me.Controls.Add(Me.tabRight)
        Me.Controls.Add(Me.tabLeft)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.splSoundlist.Panel1.ResumeLayout(False)
        Me.splSoundlist.Panel2.ResumeLayout(False)
        CType(Me.splSoundlist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splSoundlist.ResumeLayout(False)
        Me.ContextMenuSoundlist.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tabRight.ResumeLayout(False)
        Me.TabGlobal.ResumeLayout(False)
        Me.grpLogo.ResumeLayout(False)
        Me.grpPlaylist.ResumeLayout(False)
        Me.grpPresets.ResumeLayout(False)
        Me.ContextMenuPresetlist.ResumeLayout(False)
        Me.TabSoundlist.ResumeLayout(False)
        Me.grpSoundlist.ResumeLayout(False)
        Me.TabAudioMixer.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.pboxPan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.pboxVarispeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVolumeFader.ResumeLayout(False)
        Me.pnlVUPanel.ResumeLayout(False)
        CType(Me.pboxFaderKnob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxFaderTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionsEQ.ResumeLayout(False)
        CType(Me.pboxEQLoMidGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuEQLoMid.ResumeLayout(False)
        CType(Me.pboxEQLowGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuEQLow.ResumeLayout(False)
        CType(Me.pboxEQHiMidGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuEQHiMid.ResumeLayout(False)
        CType(Me.pboxEQHighGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuEQHigh.ResumeLayout(False)
        Me.ContextMenuChannelGrid.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuColumnStyle.ResumeLayout(False)
        Me.TabT3Interface.ResumeLayout(False)
        Me.pnl_T3_Channel_Template.ResumeLayout(False)
        Me.pnl_T3_Channel_Template.PerformLayout()
        CType(Me.trb_T3_PositionSlider_Template, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_T3_Groups_Template.ResumeLayout(False)
        CType(Me.ThisIsNeededForTheScrollBarsToAppear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGrid.ResumeLayout(False)
        CType(Me.SfGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLeft.ResumeLayout(False)
        Me.TabLogging.ResumeLayout(False)
        CType(Me.SfGridLogging, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VisualStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
