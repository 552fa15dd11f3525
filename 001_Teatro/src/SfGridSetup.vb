' Builds and restyles the 64-channel grid on MainForm. Setup_Grid runs the one-time construction
' in a fixed order while the grid is hidden and its painting suspended, then starts a 50 ms timer
' that touches the level cells of playing channels. Module-level fields hold the state shared with
' the grid event handlers in SfGridRead: selected row and column, range bounds, the hosted
' soundlist boxes, cell styles and colours. The font and colour routines change those shared
' styles and push them back into the cells. Afterwards the status, sound and soundlist cells are
' rebuilt so their state colours and special fonts stay correct.
Imports System.Drawing.Text
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Tools

Module SfGridSetup

    Public SfGrid_SelectedRow As Integer = 1                                                    'Aktuell selektierte Grid-Reihe
    ''' <summary>
    ''' Row whose header is marked when no range is active; Set_Global_Color marks this row again
    ''' after a row-header or selection colour change.
    ''' </summary>
    Public SfGrid_Previous_Row_Selection As Integer = 1
    Public SfGrid_SelectedColumn As Integer                                                     'Aktuell selektierte Grid-Zelle
    ''' <summary>
    ''' When True, Set_Global_Color marks the channel range SfGrid_EditSelectionStart to
    ''' SfGrid_EditSelectionEnd instead of a single channel.
    ''' </summary>
    Public SfGrid_RangeIsActive As Boolean = False
    Public SfGrid_EditSelectionStart As Short = 0
    Public SfGrid_EditSelectionEnd As Short = 0
    Public SfGrid_InfoBuffer As String = ""                                                     'Puffer für temporäre Grid-Info-String und für Visual Styles Text-Puffer
    ''' <summary>
    ''' Declared with bounds 0 to 64, but only 1 to 64 are created, one ListBox per channel row. The
    ''' index therefore equals the row number, and element 0 stays Nothing.
    ''' </summary>
    Public SfGrid_SoundlistArray(64) As ListBox                                                 'Sound- und Soundlisten-Array in einem
    Public SfGrid_HostedListboxSelectedIndex As Integer                                         'Listbox (Soundlist) - selektierter Kanal ...
    Public SfGrid_SelectedHostedListbox As ListBox                                              'Listbox (Soundlist) - selektierter Kanal ...
    Public SfGrid_HostedSoundList_KeyPressTime As Integer
    ''' <summary>
    ''' Both fonts are rebuilt by Define_Special_HostedSoundlist_Fonts from the font of soundlist
    ''' box 1: Missing adds italic and Caption adds underline.
    ''' </summary>
    Public SfGrid_HostedSoundlist_Font_Missing As Font
    Public SfGrid_HostedSoundlist_Font_Caption As Font
    ''' <summary>
    ''' Count passed back to Set_Fixed_Colums whenever Hide_Columns hides a column, so the fixed
    ''' area is applied again after the visible set changes.
    ''' </summary>
    Public SfGrid_FixedColumns As Integer = 0
    Public SfGridChannelCountdownModeOnPlay As Integer
    ''' <summary>
    ''' Ticks every 50 ms once Start_SfGrid_Level_Timer has run; its handler works only on the level
    ''' cells of channels that are playing.
    ''' </summary>
    Public SfGrid_Level_Timer As New System.Windows.Forms.Timer

    Public TC_Input_Target_Channel As Integer
    Public TC_Input_Target_Option As Integer

    Public DigitsFont As Font
    ''' <summary>
    ''' Holds the font file that InitializeResourceFont adds; that function builds its returned
    ''' size-9 font from the first family in this collection.
    ''' </summary>
    Private ReadOnly fonts As New PrivateFontCollection


    Public SfGridSoundlistCollection As New Collections.Specialized.StringCollection


    ' GRID cell styles
    ' ------------------------------------------------------------------------------------

    Public SfGridSoundlistStyle As GridStyleInfo
    ''' <summary>
    ''' The loop in SfGrid_Set_Cell_Editors reassigns these style references for every row, so after
    ''' setup each one points at row 64's cell style for its column.
    ''' </summary>
    Public SfGridFadetimeStyle As GridStyleInfo
    Public SfGridFadecurveStyle As GridStyleInfo
    Public SfGridOutputStyle As GridStyleInfo
    Public SfGridSurroundStyle As GridStyleInfo
    Public SfGridGroupStyle As GridStyleInfo
    Public SfGridMidichannelStyle As GridStyleInfo
    Public SfGridMidiInNoteStyle As GridStyleInfo
    Public SfGridMidiOutNoteStyle As GridStyleInfo

    ''' <summary>
    ''' Drop-down entry lists. The fade, curve, surround, group and MIDI channel lists are filled in
    ''' SfGrid_Set_Cell_Editors. The two note lists are filled in SfGrid_MakeMidiNoteStrings, which
    ''' appends on every call.
    ''' </summary>
    Public SfGridFadetimeCollection As New Collections.Specialized.StringCollection
    Public SfGridFadecurveCollection As New Collections.Specialized.StringCollection
    Public SfGridOutputCollection As New Collections.Specialized.StringCollection
    Public SfGridSurroundCollection As New Collections.Specialized.StringCollection
    Public SfGridGroupCollection As New Collections.Specialized.StringCollection
    Public SfGridMidichannelCollection As New Collections.Specialized.StringCollection
    Public SfGridMidiInNoteCollection As New Collections.Specialized.StringCollection
    Public SfGridMidiOutNoteCollection As New Collections.Specialized.StringCollection

    ''' <summary>
    ''' Shared styles that live for the whole run. The font and colour routines change them in place
    ''' and reapply them with ChangeCells, and the font dialogs open on their current values.
    ''' </summary>
    Public SfGridGlobalGridStyle As New GridStyleInfo
    Public SfGridColumnHeaderStyle As New GridStyleInfo
    Public SfGridRowHeaderStyle As New GridStyleInfo

    ' ------------------------------------------------------------------------------------
    Public T4_GrayBlue As Color = Color.FromArgb(212, 219, 228)
    ''' <summary>
    ''' The highlight colour and brush describe the same RGB colour; Set_Global_Color replaces both
    ''' together for "Row Highlight".
    ''' </summary>
    Public T4_HighlightColor As Color = Color.FromArgb(176, 196, 222)
    Public T4_HighlightBrush As Brush = New SolidBrush(Color.FromArgb(255, 176, 196, 222))
    Public T4_ChannelSelectionColor As Color = Color.SlateGray

    ' Visual Styles
    ' ------------------------------------------------------------------------------------
    Public T5_GridDefaultBackColor As Color = Color.GhostWhite
    ''' <summary>
    ''' Default and alternating back colours start equal, so rows show no banding until one of them
    ''' is changed through Set_Global_Color.
    ''' </summary>
    Public T5_GridAlternatingBackColor As Color = Color.GhostWhite
    Public T5_GridBorderColor As Color = Color.DarkGray
    Public T5_HeaderBorderColor As Color = Color.DarkGray

    ''' <summary>
    ''' Copies T4_GrayBlue during module initialisation. This works because T4_GrayBlue is declared
    ''' earlier, and module fields are initialised in declaration order.
    ''' </summary>
    Public T5_ButtonFace As Color = T4_GrayBlue
    Public T5_ButtonFaceHovered As Color = Color.FromArgb(232, 239, 248)
    Public T5_ButtonTextColor As Color = Color.FromArgb(90, 90, 90)


    ' Advanced Settings
    ' ------------------------------------------------------------------------------------
    Public AdvancedSetting_NoGridUpdatesOnRecall As Boolean = True
    Public AdvancedSetting_ActivateSoundlists As Boolean = True
    Public AdvancedSetting_SelectChannel As Boolean = True
    Public AdvancedSetting_CloseDropdowns As Boolean = True

    ''' <summary>
    ''' Builds the grid once at start-up, and the order matters. The cells must exist (RowCount and
    ''' ColCount in SfGrid_Initialize_Grid) before styles and editors are applied to them.
    ''' Get_Column_Indexes must run before SfGrid_Apply_KeyShortcuts, which writes through SfG_Key.
    ''' The level timer starts only after the grid is shown and every level cell exists.
    ''' </summary>
    Public Sub Setup_Grid()


        ' Hiding the grid and calling BeginUpdate stop it from painting half-built states during
        ' the thousands of cell changes below.
        MainForm.SfGrid.Hide()
        MainForm.SfGrid.BeginUpdate()
        SfGrid_Initialize_Grid()
        ' Styles come before editors: the editor step sets per-cell types and fonts over the
        ' global style applied here, and would be overwritten if the order were swapped.
        SfGrid_Set_Cell_Styles()
        SfGrid_Set_Cell_Editors()
        SfGrid_Initialize_Column_Sizes()
        SfGrid_SetHeaderLanguage()
        Get_Column_Indexes()
        SfGrid_Apply_KeyShortcuts()
        ' Fill Grid WIth OutputNames
        SfGrid_Fill_Grid_With_OutputNames()
        ' EndUpdate comes before Show, so the grid is painted in its final state.
        MainForm.SfGrid.EndUpdate()

        MainForm.SfGrid.Show()
        Start_SfGrid_Level_Timer()

    End Sub

    ''' <summary>
    ''' Sets the grid's size, look, scrolling and input behaviour. It creates one hosted ListBox per
    ''' channel in column 16 and attaches every grid and track-bar event to the handlers in
    ''' SfGridRead. The handlers are attached on each run, so running this a second time would make
    ''' every event be handled twice.
    ''' </summary>
    Private Sub SfGrid_Initialize_Grid()

        SystemMessages.AddSystemMessage("Initializing Channel Grid...", "System")

        ' 64 channel rows plus header row 0, and 52 columns plus row header column 0. Every loop
        ' in this module runs 1 To 64, and the header texts stop at column 52.
        MainForm.SfGrid.RowCount = 64                                             'Zeilenzahl festlegen
        MainForm.SfGrid.ColCount = 52                                             'Spaltenzahl festlegen
        MainForm.SfGrid.RowHeights(0) = 24                                        'Zeilenhöhe für den Column-Header einstellen


        ' The row height is read from the current user's registry with 24 as the fallback passed
        ' to GetValue. CInt throws if a stored value is not numeric.
        Dim GridDefaultRowHeight As Integer = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "GridDefaultRowHeight", 24))
        Set_Grid_Height(GridDefaultRowHeight)
        ' The track bar is set here, before its ValueChanged handler is attached further down, so
        ' this assignment does not run SfTrackBar_GridRowHeight_ValueChanged.
        MainForm.SfTrackBar_GridRowHeight.Value = GridDefaultRowHeight

        MainForm.SfGrid.BorderStyle = BorderStyle.FixedSingle
        MainForm.SfGrid.DefaultGridBorderStyle = GridBorderStyle.DashDotDot

        MainForm.SfGrid.Font = New Font("Segoe UI", 9, FontStyle.Regular)         'Font für das Grid definieren
        MainForm.SfGrid.ForeColor = Color.Black

        MainForm.SfGrid.ThemesEnabled = False                                     'XP oder sonstige Themen-Erscheinungsbild deaktivieren
        MainForm.SfGrid.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.SystemTheme

        MainForm.SfGrid.AllowHScrollOnMouseWheel = True                                               'Ermöglicht horizontales Scrollen mit dem Mausrad
        MainForm.SfGrid.GridOfficeScrollBars = Syncfusion.Windows.Forms.OfficeScrollBars.Office2016

        MainForm.SfGrid.HorizontalThumbTrack = True
        MainForm.SfGrid.VerticalThumbTrack = True

        ' The border colour goes into three properties; Set_Global_Color "Grid Border" later sets
        ' the same three, so they stay equal.
        MainForm.SfGrid.Properties.ResizingCellsLinesColor = T5_GridBorderColor
        MainForm.SfGrid.Properties.FixedLinesColor = T5_GridBorderColor
        MainForm.SfGrid.GridLineColor = T5_GridBorderColor

        ' Base styles feed every cell that does not override them. Data cells get the default back
        ' colour, and the corner, column and row headers get the gray-blue.
        MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor = T5_GridDefaultBackColor
        MainForm.SfGrid.BaseStylesMap("Header").StyleInfo.BackColor = T4_GrayBlue
        MainForm.SfGrid.BaseStylesMap("Column Header").StyleInfo.BackColor = T4_GrayBlue
        MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor = T4_GrayBlue

        MainForm.SfGrid.Properties.Buttons3D = False

        ' Thin dash-dot-dot bottom and right borders on all three header base styles match the
        ' DefaultGridBorderStyle set above.
        MainForm.SfGrid.BaseStylesMap("Column Header").StyleInfo.Borders.Bottom = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)
        MainForm.SfGrid.BaseStylesMap("Column Header").StyleInfo.Borders.Right = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)

        MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.Borders.Bottom = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)
        MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.Borders.Right = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)

        MainForm.SfGrid.BaseStylesMap("Header").StyleInfo.Borders.Bottom = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)
        MainForm.SfGrid.BaseStylesMap("Header").StyleInfo.Borders.Right = New GridBorder(GridBorderStyle.DashDotDot, T5_HeaderBorderColor, GridBorderWeight.Thin)


        MainForm.SfGrid.ListBoxSelectionMode = SelectionMode.None                 'Mehrfacheinträge in ComboBoxen deaktivieren

        MainForm.SfGrid.CommandStack.Enabled = False                                         'Undo/Redo

        MainForm.SfGrid.EnterKeyBehavior = GridDirectionType.None                         'Enter-Taster deaktivieren
        ' With WantTabKey off, Tab moves focus out of the grid rather than between cells.
        MainForm.SfGrid.WantTabKey = False
        MainForm.SfGrid.NumberedColHeaders = False                                               'Sollen die Spalten nummeriert sein ?
        MainForm.SfGrid.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.GrayWhenLostFocus     'Rahmen auch wenn Grid nicht focussed ist
        MainForm.SfGrid.SelectCellsMouseButtonsMask = MouseButtons.Left            'Welche Maustaste selektiert?
        MainForm.SfGrid.AllowDragSelectedCols = False

        ' Only cell clicks, column resizing and column header dragging are handled by the grid
        ' controller, so column positions can change at run time.
        MainForm.SfGrid.ControllerOptions = GridControllerOptions.ClickCells Or GridControllerOptions.ResizeCells Or GridControllerOptions.DragColumnHeader

        MainForm.SfGrid.ResizeColsBehavior = GridResizeCellsBehavior.ResizeSingle

        ' Users cannot resize rows, so row heights change only in code, for example through
        ' Set_Grid_Height from the track bar.
        MainForm.SfGrid.ResizeRowsBehavior = GridResizeCellsBehavior.None

        MainForm.SfGrid.Model.Options.MinResizeColSize = 20
        MainForm.SfGrid.Model.Options.SmoothControlResize = True

        MainForm.SfGrid.CellToolTip.Active = True

        MainForm.SfGrid.MouseWheelScrollLines = 1

        MainForm.SfGrid.VScrollPixel = True
        MainForm.SfGrid.HScrollPixel = True

        MainForm.SfGrid.VScrollBehavior = GridScrollbarMode.Enabled Or GridScrollbarMode.DetectIfShared
        MainForm.SfGrid.HScrollBehavior = GridScrollbarMode.Enabled Or GridScrollbarMode.DetectIfShared

        MainForm.SfGrid.AllowSelection = GridSelectionFlags.None
        MainForm.SfGrid.AlphaBlendSelectionColor = Color.DarkGray

        ' A cell becomes active for editing only on a double-click, so a single click never opens
        ' a combo box or text box.
        MainForm.SfGrid.ActivateCurrentCellBehavior = GridCellActivateAction.DblClickOnCell

        ' SoundlistArray 1 to 64
        ' ------------------------------------------------------------------------------------
        For a As Integer = 1 To 64

            ' Each box is created once and tagged with its channel number, so the shared handlers
            ' can tell which channel raised an event. It is hosted in column 16 of its row as a
            ' Control cell and added to the grid's Controls collection.
            SfGrid_SoundlistArray(a) = New ListBox
            With SfGrid_SoundlistArray(a)
                .BorderStyle = BorderStyle.None
                .HorizontalScrollbar = False
                ' The scroll bar stays visible. IntegralHeight off lets the box take any height,
                ' so it can fill a row of any height set through Set_Grid_Height.
                .ScrollAlwaysVisible = True
                .IntegralHeight = False
                .BackColor = T5_GridDefaultBackColor
                .ForeColor = Color.Black
                .Name = "lstSoundlistArray" & a
                .Tag = a
                ' With owner drawing, all item painting goes to SfGrid_SoundListArray_DrawItem.
                ' That is why a new highlight brush only needs Invalidate on each box.
                .DrawMode = DrawMode.OwnerDrawFixed
                .Visible = False
                ' Each box gets its own Font instance; the font routines later replace it on all
                ' 64 boxes together.
                .Font = New Font("Segoe UI", 9, FontStyle.Regular)
                .TabStop = False
                .SelectionMode = SelectionMode.One
                .UseTabStops = False
            End With

            MainForm.SfGrid(a, 16).CellType = "Control"
            MainForm.SfGrid(a, 16).Control = SfGrid_SoundlistArray(a)
            MainForm.SfGrid.Controls.Add(SfGrid_SoundlistArray(a))
            MainForm.SfGrid(a, 16).Tag = "Soundlist"

            ' neue Ereignishandler für die Soundlist in der Grid Legen hier fest.
            AddHandler SfGrid_SoundlistArray(a).MouseDown, AddressOf SfGridRead.SfGrid_SoundlistArray_MouseDown
            AddHandler SfGrid_SoundlistArray(a).MouseUp, AddressOf SfGridRead.SfGrid_SoundlistArray_MouseUp
            AddHandler SfGrid_SoundlistArray(a).DrawItem, AddressOf SfGridRead.SfGrid_SoundListArray_DrawItem
            AddHandler SfGrid_SoundlistArray(a).KeyUp, AddressOf SfGridRead.SfGrid_SoundlistArray_KeyUp

        Next

        '-------------------------------------------------------------------------------------
        AddHandler MainForm.SfGrid.DrawCellButtonBackground, AddressOf SfGridRead.OnDrawCellButtonBackground

        ' Grid Events 
        ' ------------------------------------------------------------------------------------

        AddHandler MainForm.SfGrid.MouseDown, AddressOf SfGridRead.SfGrid_MouseDown
        AddHandler MainForm.SfGrid.MouseUp, AddressOf SfGridRead.SfGrid_MouseUp
        AddHandler MainForm.SfGrid.MouseWheel, AddressOf SfGridRead.SfGrid_MouseWheel
        AddHandler MainForm.SfGrid.MouseEnter, AddressOf SfGridRead.SfGrid_MouseEnter
        AddHandler MainForm.SfGrid.MouseMove, AddressOf SfGridRead.SfGrid_MouseMove
        AddHandler MainForm.SfGrid.MouseDoubleClick, AddressOf SfGridRead.SfGrid_MouseDoubleClick

        ' Keyboard and current-cell events cover editing of the combo-box and text-box cells,
        ' including the opening and closing of their drop-downs.
        AddHandler MainForm.SfGrid.KeyDown, AddressOf SfGridRead.SfGrid_KeyDown
        AddHandler MainForm.SfGrid.CellClick, AddressOf SfGridRead.SfGrid_CellClick
        AddHandler MainForm.SfGrid.CurrentCellActivating, AddressOf SfGridRead.SfGrid_CurrentCellActivating
        AddHandler MainForm.SfGrid.CurrentCellEditingComplete, AddressOf SfGridRead.SfGrid_CurrentCellEditingComplete
        AddHandler MainForm.SfGrid.CurrentCellCloseDropDown, AddressOf SfGridRead.SfGrid_CurrentCellCloseDropDown
        AddHandler MainForm.SfGrid.CurrentCellShowingDropDown, AddressOf SfGridRead.SfGrid_CurrentCellShowingDropDown

        AddHandler MainForm.SfGrid.CurrentCellKeyDown, AddressOf SfGridRead.SfGrid_CurrentCellKeyDown

        ' Column moves and resizes are reported to SfGridRead, because header dragging is enabled
        ' above.
        AddHandler MainForm.SfGrid.ColsMoved, AddressOf SfGridRead.SfGrid_ColsMoved
        AddHandler MainForm.SfGrid.ResizingColumns, AddressOf SfGridRead.SfGrid_ResizingColumns


        ' Use following events to Draw Soundlist button push behavior
        '-------------------------------------------------------------------------------------
        AddHandler MainForm.SfGrid.DrawCell, AddressOf SfGridRead.SfGrid_DrawCell
        AddHandler MainForm.SfGrid.CellDrawn, AddressOf SfGridRead.SfGrid_CellDrawn

        ' Zeilenhöhe
        '-------------------------------------------------------------------------------------
        AddHandler MainForm.SfTrackBar_GridRowHeight.ValueChanged, AddressOf SfGridRead.SfTrackBar_GridRowHeight_ValueChanged
        AddHandler MainForm.SfTrackBar_GridRowHeight.KeyDown, AddressOf SfGridRead.SfTrackBar_GridRowHeight_KeyDown

        ' Fonts für Hostedsoundlist definieren
        '-------------------------------------------------------------------------------------
        Define_Special_HostedSoundlist_Fonts()

        ' Define_Special_HostedSoundlist_Fonts just above has to follow the box loop, because it
        ' reads the font of SfGrid_SoundlistArray(1).
        SystemMessages.AddSystemMessage("Initializing Channel Grid done!", "System")

    End Sub

    ''' <summary>
    ''' Writes header row 0 in English when UILanguage is exactly "english", and in German for any
    ''' other value. The column numbers match the fixed layout used by
    ''' SfGrid_Initialize_Column_Sizes and SfGrid_Set_Cell_Editors; later routines address columns
    ''' through the SfG_ variables instead.
    ''' </summary>
    Private Sub SfGrid_SetHeaderLanguage()

        If UILanguage = "english" Then
            MainForm.SfGrid(0, 0).Text = "#"
            MainForm.SfGrid(0, 1).Text = "Key"
            MainForm.SfGrid(0, 2).Text = "Status"
            MainForm.SfGrid(0, 3).Text = "Info"
            MainForm.SfGrid(0, 4).Text = "Progress"
            MainForm.SfGrid(0, 5).Text = "Level"
            MainForm.SfGrid(0, 6).Text = "Play"
            MainForm.SfGrid(0, 7).Text = "Pause"
            MainForm.SfGrid(0, 8).Text = "Stop"
            MainForm.SfGrid(0, 9).Text = "Rew."
            MainForm.SfGrid(0, 10).Text = "Fwd."
            MainForm.SfGrid(0, 11).Text = "Prev."
            MainForm.SfGrid(0, 12).Text = "Next"
            MainForm.SfGrid(0, 13).Text = "Preview"
            MainForm.SfGrid(0, 14).Text = "Cue"
            MainForm.SfGrid(0, 15).Text = "Sound"
            MainForm.SfGrid(0, 16).Text = "Soundlist"
            MainForm.SfGrid(0, 17).Text = "File"
            MainForm.SfGrid(0, 18).Text = "Time"
            MainForm.SfGrid(0, 19).Text = "Countdown"
            MainForm.SfGrid(0, 20).Text = "Length"
            MainForm.SfGrid(0, 21).Text = "Restart"
            MainForm.SfGrid(0, 22).Text = "Loop"
            MainForm.SfGrid(0, 23).Text = "Pause"
            MainForm.SfGrid(0, 24).Text = "Hold"
            MainForm.SfGrid(0, 25).Text = "Jump"
            MainForm.SfGrid(0, 26).Text = "Auto"
            MainForm.SfGrid(0, 27).Text = "Range Start"
            MainForm.SfGrid(0, 28).Text = "Range End"
            MainForm.SfGrid(0, 29).Text = "Range"
            MainForm.SfGrid(0, 30).Text = "Fade In"
            MainForm.SfGrid(0, 31).Text = "F.I. Curve"
            MainForm.SfGrid(0, 32).Text = "Fade Out"
            MainForm.SfGrid(0, 33).Text = "F.O. Curve"
            MainForm.SfGrid(0, 34).Text = "Fades"
            MainForm.SfGrid(0, 35).Text = "Output Channel"
            MainForm.SfGrid(0, 36).Text = "Surround LS"
            MainForm.SfGrid(0, 37).Text = "Volume"
            MainForm.SfGrid(0, 38).Text = "Pan"
            MainForm.SfGrid(0, 39).Text = "Vari"
            MainForm.SfGrid(0, 40).Text = "Play Group"
            MainForm.SfGrid(0, 41).Text = "Stop Group"
            MainForm.SfGrid(0, 42).Text = "MIDI In"
            MainForm.SfGrid(0, 43).Text = "M.I. Chan."
            MainForm.SfGrid(0, 44).Text = "MIDI Out"
            MainForm.SfGrid(0, 45).Text = "M.O. Chan."
            MainForm.SfGrid(0, 46).Text = "MIDI"
            MainForm.SfGrid(0, 47).Text = "GPI/O In"
            MainForm.SfGrid(0, 48).Text = "GPI/O Out"
            MainForm.SfGrid(0, 49).Text = "GPI/O"
            MainForm.SfGrid(0, 50).Text = "MTC Start"
            MainForm.SfGrid(0, 51).Text = "MTC Stop"
            MainForm.SfGrid(0, 52).Text = "MTC"
        Else
            MainForm.SfGrid(0, 0).Text = "#"
            MainForm.SfGrid(0, 1).Text = "Taste"
            MainForm.SfGrid(0, 2).Text = "Status"
            MainForm.SfGrid(0, 3).Text = "Info"
            MainForm.SfGrid(0, 4).Text = "Position"
            MainForm.SfGrid(0, 5).Text = "Pegelanzeige"
            MainForm.SfGrid(0, 6).Text = "Play"
            MainForm.SfGrid(0, 7).Text = "Pause"
            MainForm.SfGrid(0, 8).Text = "Stop"
            MainForm.SfGrid(0, 9).Text = "Rew."
            MainForm.SfGrid(0, 10).Text = "Fwd."
            MainForm.SfGrid(0, 11).Text = "Prev."
            MainForm.SfGrid(0, 12).Text = "Next"
            MainForm.SfGrid(0, 13).Text = "Vorhören"
            MainForm.SfGrid(0, 14).Text = "Cue"
            MainForm.SfGrid(0, 15).Text = "Sound"
            MainForm.SfGrid(0, 16).Text = "Soundliste"
            MainForm.SfGrid(0, 17).Text = "Datei"
            MainForm.SfGrid(0, 18).Text = "Zeit"
            MainForm.SfGrid(0, 19).Text = "Countdown"
            MainForm.SfGrid(0, 20).Text = "Länge"
            MainForm.SfGrid(0, 21).Text = "Restart"
            MainForm.SfGrid(0, 22).Text = "Loop"
            MainForm.SfGrid(0, 23).Text = "Pause"
            MainForm.SfGrid(0, 24).Text = "Hold"
            MainForm.SfGrid(0, 25).Text = "Jump"
            MainForm.SfGrid(0, 26).Text = "Auto"
            MainForm.SfGrid(0, 27).Text = "Bereich Start"
            MainForm.SfGrid(0, 28).Text = "Bereich Ende"
            MainForm.SfGrid(0, 29).Text = "Bereich"
            MainForm.SfGrid(0, 30).Text = "Fade In"
            MainForm.SfGrid(0, 31).Text = "F.I. Kurve"
            MainForm.SfGrid(0, 32).Text = "Fade Out"
            MainForm.SfGrid(0, 33).Text = "F.O. Kurve"
            MainForm.SfGrid(0, 34).Text = "Fades"
            MainForm.SfGrid(0, 35).Text = "Ausgangskanal"
            MainForm.SfGrid(0, 36).Text = "Surround LS"
            MainForm.SfGrid(0, 37).Text = "Volume"
            MainForm.SfGrid(0, 38).Text = "Pan"
            MainForm.SfGrid(0, 39).Text = "Vari"
            MainForm.SfGrid(0, 40).Text = "Play Grp."
            MainForm.SfGrid(0, 41).Text = "Stop Grp."
            MainForm.SfGrid(0, 42).Text = "MIDI In"
            MainForm.SfGrid(0, 43).Text = "M.I. Kanal"
            MainForm.SfGrid(0, 44).Text = "MIDI Out"
            MainForm.SfGrid(0, 45).Text = "M.O. Kanal"
            MainForm.SfGrid(0, 46).Text = "MIDI"
            MainForm.SfGrid(0, 47).Text = "GPI/O In"
            MainForm.SfGrid(0, 48).Text = "GPI/O Out"
            MainForm.SfGrid(0, 49).Text = "GPI/O"
            MainForm.SfGrid(0, 50).Text = "MTC Start"
            MainForm.SfGrid(0, 51).Text = "MTC Stop"
            MainForm.SfGrid(0, 52).Text = "MTC"
        End If

    End Sub

    ''' <summary>
    ''' Pixel widths for columns 0 to 52, in the same order as the header texts. The soundlist
    ''' column 16, which hosts a ListBox, is the widest at 200.
    ''' </summary>
    Private Sub SfGrid_Initialize_Column_Sizes()

        'Spaltenbreiten
        '------------------------------------------------------------------------------------------------------------
        MainForm.SfGrid.Cols.Size(0) = 40
        MainForm.SfGrid.Cols.Size(1) = 60
        MainForm.SfGrid.Cols.Size(2) = 80
        MainForm.SfGrid.Cols.Size(3) = 130
        MainForm.SfGrid.Cols.Size(4) = 100
        MainForm.SfGrid.Cols.Size(5) = 100
        MainForm.SfGrid.Cols.Size(6) = 40
        MainForm.SfGrid.Cols.Size(7) = 40
        MainForm.SfGrid.Cols.Size(8) = 40
        MainForm.SfGrid.Cols.Size(9) = 40
        MainForm.SfGrid.Cols.Size(10) = 40
        MainForm.SfGrid.Cols.Size(11) = 40
        MainForm.SfGrid.Cols.Size(12) = 40
        MainForm.SfGrid.Cols.Size(13) = 60
        MainForm.SfGrid.Cols.Size(14) = 40
        MainForm.SfGrid.Cols.Size(15) = 150
        MainForm.SfGrid.Cols.Size(16) = 200
        MainForm.SfGrid.Cols.Size(17) = 45
        MainForm.SfGrid.Cols.Size(18) = 90
        MainForm.SfGrid.Cols.Size(19) = 90
        MainForm.SfGrid.Cols.Size(20) = 90
        MainForm.SfGrid.Cols.Size(21) = 45
        MainForm.SfGrid.Cols.Size(22) = 45
        MainForm.SfGrid.Cols.Size(23) = 45
        MainForm.SfGrid.Cols.Size(24) = 45
        MainForm.SfGrid.Cols.Size(25) = 45
        MainForm.SfGrid.Cols.Size(26) = 45
        MainForm.SfGrid.Cols.Size(27) = 90
        MainForm.SfGrid.Cols.Size(28) = 90
        MainForm.SfGrid.Cols.Size(29) = 50
        MainForm.SfGrid.Cols.Size(30) = 65
        MainForm.SfGrid.Cols.Size(31) = 65
        MainForm.SfGrid.Cols.Size(32) = 65
        MainForm.SfGrid.Cols.Size(33) = 65
        MainForm.SfGrid.Cols.Size(34) = 45
        MainForm.SfGrid.Cols.Size(35) = 150
        MainForm.SfGrid.Cols.Size(36) = 150
        MainForm.SfGrid.Cols.Size(37) = 50
        MainForm.SfGrid.Cols.Size(38) = 50
        MainForm.SfGrid.Cols.Size(39) = 50
        MainForm.SfGrid.Cols.Size(40) = 70
        MainForm.SfGrid.Cols.Size(41) = 70
        MainForm.SfGrid.Cols.Size(42) = 80
        MainForm.SfGrid.Cols.Size(43) = 70
        MainForm.SfGrid.Cols.Size(44) = 80
        MainForm.SfGrid.Cols.Size(45) = 70
        MainForm.SfGrid.Cols.Size(46) = 45
        MainForm.SfGrid.Cols.Size(47) = 70
        MainForm.SfGrid.Cols.Size(48) = 70
        MainForm.SfGrid.Cols.Size(49) = 45
        MainForm.SfGrid.Cols.Size(50) = 120
        MainForm.SfGrid.Cols.Size(51) = 120
        MainForm.SfGrid.Cols.Size(52) = 45

    End Sub

    ''' <summary>
    ''' Applies one Segoe UI 9, centred, black style to the whole grid, then the same settings to
    ''' the column header row, the row header column and the time columns. The global, column-header
    ''' and row-header styles are module fields, so the font dialogs can later start from them and
    ''' change them.
    ''' </summary>
    Private Sub SfGrid_Set_Cell_Styles()

        ' --- Set Global Grid Style 

        With SfGridGlobalGridStyle
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Segoe UI"
            .Font.Size = 9
            .Font.Bold = False
            .TextColor = Color.Black
        End With

        ' The range starts at row 0 and column 0, so the headers are included; the two header
        ' calls below then apply their own styles over it.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, MainForm.SfGrid.RowCount, MainForm.SfGrid.ColCount), SfGridGlobalGridStyle)

        ' --- Set Column Header Grid Style 

        With SfGridColumnHeaderStyle
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Segoe UI"
            .Font.Size = 9
            .Font.Bold = False
            .TextColor = Color.Black
        End With

        ' Covers header row 0 from column 1 only. The corner cell 0,0 keeps the global style here,
        ' while the column header font dialog later includes it.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 1, 0, MainForm.SfGrid.ColCount), SfGridColumnHeaderStyle)

        ' --- Set Row Header Grid Style 

        With SfGridRowHeaderStyle
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Segoe UI"
            .Font.Size = 9
            .Font.Bold = False
            .TextColor = Color.Black
        End With

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, MainForm.SfGrid.RowCount, 0), SfGridRowHeaderStyle)

        Dim SfG_DigitalText As New GridStyleInfo
        With SfG_DigitalText

            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Segoe UI"
            .Font.Size = 9
            .TextColor = Color.Black
            .Font.Bold = False

        End With

        ' Covers time, countdown and length (18 to 20), range start and end (27 and 28), and MTC
        ' start and stop (50 and 51).
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 18, MainForm.SfGrid.RowCount, 20), SfG_DigitalText)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 27, MainForm.SfGrid.RowCount, 28), SfG_DigitalText)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 50, MainForm.SfGrid.RowCount, 51), SfG_DigitalText)

    End Sub

    ''' <summary>
    ''' Gives every channel row its cell types, tags, first texts and drop-down behaviour, using
    ''' fixed column numbers, and fills the fixed drop-down lists. The Tag strings name each cell's
    ''' role in the row.
    ''' </summary>
    Private Sub SfGrid_Set_Cell_Editors()

        ' --- Set Progressbar - Style

        Dim SfG_Progressbar = New GridStyleInfo()
        ' One progress-bar style is assigned to column 4 of every row: range 0 to 100 with
        ' percentage text, so a ProgressValue of 37 shows as 37%.
        SfG_Progressbar.CellType = GridCellTypeName.ProgressBar

        Dim SfG_ProgressbarInfo As New GridProgressBarInfo
        With SfG_ProgressbarInfo
            .BackgroundStyle = 8
            .BackSegments = False
            .ForeSegments = False
            .FontColor = Color.Black
            .ProgressStyle = ProgressBarStyles.Constant
            .ForeColor = T4_HighlightColor
            .TextVisible = True
            .TextStyle = ProgressBarTextStyles.Percentage
            .TextShadow = False
            .Minimum = 0
            .Maximum = 100
            .ProgressValue = 0
        End With

        SfG_Progressbar.ProgressBar = SfG_ProgressbarInfo

        ' --- Grid Cell Style Group Play-Stop 

        Dim SfG_Player_Buttons As New GridStyleInfo

        ' The same style object is set up three times, and each ChangeCells call follows its own
        ' setup before the next one changes the object. The three setups are Webdings 16 for
        ' columns 6 to 14, Wingdings 12 for column 17, and Wingdings 14 in dark gray for the
        ' toggle columns.
        With SfG_Player_Buttons
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Webdings"
            .Font.Size = 16
            .Font.Bold = False
            .TextColor = Color.Black
        End With

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 6, MainForm.SfGrid.RowCount, 14), SfG_Player_Buttons)

        With SfG_Player_Buttons
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Wingdings"
            .Font.Size = 12
            .Font.Bold = False
            .TextColor = Color.Black
        End With

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 17, MainForm.SfGrid.RowCount, 17), SfG_Player_Buttons)

        With SfG_Player_Buttons
            .HorizontalAlignment = GridHorizontalAlignment.Center
            .VerticalAlignment = GridVerticalAlignment.Middle
            .Font.Facename = "Wingdings"
            .Font.Size = 14
            .Font.Bold = False
            .TextColor = Color.FromArgb(64, 64, 64)
        End With

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 21, MainForm.SfGrid.RowCount, 26), SfG_Player_Buttons)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 29, MainForm.SfGrid.RowCount, 29), SfG_Player_Buttons)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 34, MainForm.SfGrid.RowCount, 34), SfG_Player_Buttons)

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 46, MainForm.SfGrid.RowCount, 46), SfG_Player_Buttons)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 49, MainForm.SfGrid.RowCount, 49), SfG_Player_Buttons)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 52, MainForm.SfGrid.RowCount, 52), SfG_Player_Buttons)

        ' Fade times in seconds, as text, with "-" first; the fade in and fade out cells start at
        ' "-".
        SfGridFadetimeCollection.AddRange(New String() {"-", "0.05", "0.1", "0.25", "0.5", "0.75", "1",
                                                          "2", "3", "4", "5", "6", "7", "8", "9", "10", "11",
                                                          "12", "13", "14", "15", "16", "17", "18", "19", "20", "21",
                                                          "22", "23", "24", "25", "26", "27", "28", "29", "30"})

        ' Curve names; both curve cells start at "Linear", one of these entries.
        SfGridFadecurveCollection.AddRange(New String() {"Slow", "Linear", "Fast", "Smooth"})

        SfGridSurroundCollection.AddRange(New String() {"Front (Stereo)",
                                                        "Rear (Stereo)",
                                                        "Center/LFE (Stereo)",
                                                       "Rear Center (Stereo)",
                                                        "Front-Left (Mono)",
                                                        "Front-Right (Mono)",
                                                        "Rear-Left (Mono)",
                                                        "Rear-Right (Mono)",
                                                        "Center (Mono)",
                                                        "LFE/SUB (Mono)",
                                                        "Rear Center-Left (Mono)",
                                                        "Rear Center-Right (Mono)"})


        ' 33 entries, "-" and then groups 1 to 32; the play and stop group cells start at "-".
        SfGridGroupCollection.AddRange(New String() {"-", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11",
                                                     "12", "13", "14", "15", "16", "17", "18", "19", "20", "21",
                                                     "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32"})

        ' MIDI channels 1 to 16; the MIDI in and out channel cells start at "1".
        SfGridMidichannelCollection.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11",
                                                           "12", "13", "14", "15", "16"})

        For a As Integer = 1 To 64

            MainForm.SfGrid(a, 0).Tag = "Channelnumber"

            ' Key cells are static; SfGrid_Apply_KeyShortcuts writes their labels later in
            ' Setup_Grid.
            MainForm.SfGrid(a, 1).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 1).Tag = "Key"
            MainForm.SfGrid(a, 1).TextColor = Color.Black

            MainForm.SfGrid(a, 2).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 2).Tag = "Status"
            ' Status starts as "-", which Update_Status_Cells_After_Font_Change maps back to the
            ' "-" status.
            MainForm.SfGrid(a, 2).Text = "-"
            MainForm.SfGrid(a, 2).TextColor = Color.Black
            MainForm.SfGrid(a, 2).BackColor = T5_GridDefaultBackColor

            ' Info is the only free-text cell type, and it uses font size 10 over the global 9.
            MainForm.SfGrid(a, 3).CellType = GridCellTypeName.TextBox
            MainForm.SfGrid(a, 3).Tag = "Info"
            MainForm.SfGrid(a, 3).TextColor = Color.Black
            MainForm.SfGrid(a, 3).Font.Size = 10

            ' The row takes the whole progress-bar style first, then gets its own tag on top.
            MainForm.SfGrid(a, 4) = SfG_Progressbar
            MainForm.SfGrid(a, 4).Tag = "Progress"

            ' Level cells get no text; the level timer writes to them while the channel plays.
            MainForm.SfGrid(a, 5).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 5).Tag = "Level"

            ' Transport push buttons: each Description character is drawn in the Webdings face set
            ' above for columns 6 to 14.
            MainForm.SfGrid(a, 6).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 6).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 6).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 6).Description = "4"
            MainForm.SfGrid(a, 6).Tag = "_Play"

            MainForm.SfGrid(a, 7).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 7).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 7).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 7).Description = ";"
            MainForm.SfGrid(a, 7).Tag = "_Pause"

            MainForm.SfGrid(a, 8).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 8).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 8).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 8).Description = "<"
            MainForm.SfGrid(a, 8).Tag = "_Stop"

            MainForm.SfGrid(a, 9).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 9).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 9).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 9).Description = "7"
            MainForm.SfGrid(a, 9).Tag = "_Rewind"

            MainForm.SfGrid(a, 10).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 10).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 10).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 10).Description = "8"
            MainForm.SfGrid(a, 10).Tag = "_Forward"

            MainForm.SfGrid(a, 11).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 11).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 11).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 11).Description = "9"
            MainForm.SfGrid(a, 11).Tag = "_Previous"

            MainForm.SfGrid(a, 12).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 12).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 12).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 12).Description = ":"
            MainForm.SfGrid(a, 12).Tag = "_Next"

            ' Preview and Cue carry tags without the leading underscore that the buttons in
            ' columns 6 to 12 use.
            MainForm.SfGrid(a, 13).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 13).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 13).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 13).Description = "W"
            MainForm.SfGrid(a, 13).Tag = "Preview"

            MainForm.SfGrid(a, 14).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 14).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 14).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 14).Description = "6"
            MainForm.SfGrid(a, 14).Tag = "Cue"

            MainForm.SfGrid(a, 15).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 15).Tag = "Sound"
            MainForm.SfGrid(a, 15).CellAppearance = GridCellAppearance.Flat

            SfGridSoundlistStyle = MainForm.SfGrid.Model.Item(a, 15)
            ' Exclusive drop-downs take only list entries, and Hide keeps the drop-down button
            ' from being drawn, so these combo cells look like centred text until activated.
            SfGridSoundlistStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridSoundlistStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridSoundlistStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridSoundlistStyle.TextColor = Color.Black
            SfGridSoundlistStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridSoundlistStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            ' The file button uses the Wingdings 12 setup applied above to column 17.
            MainForm.SfGrid(a, 17).CellType = GridCellTypeName.PushButton
            MainForm.SfGrid(a, 17).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 17).TextColor = T5_ButtonTextColor
            MainForm.SfGrid(a, 17).Description = "1"
            MainForm.SfGrid(a, 17).Tag = "File"

            MainForm.SfGrid(a, 18).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 18).Tag = "Time"
            ' Time cells start at zero in hours:minutes:seconds form; the MTC cells further down
            ' carry a fourth two-digit field.
            MainForm.SfGrid(a, 18).Text = "00:00:00"

            MainForm.SfGrid(a, 19).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 19).Tag = "Countdown"
            MainForm.SfGrid(a, 19).Text = "00:00:00"

            MainForm.SfGrid(a, 20).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 20).Tag = "Length"
            MainForm.SfGrid(a, 20).Text = "00:00:00"

            MainForm.SfGrid(a, 21).CellType = GridCellTypeName.Static
            ' The toggle columns (21 to 26, 29, 34, 46, 49 and 52) all start with the text "o",
            ' drawn in the Wingdings 14 setup.
            MainForm.SfGrid(a, 21).Text = "o"
            MainForm.SfGrid(a, 21).Tag = "Restart"
            MainForm.SfGrid(a, 22).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 22).Text = "o"
            MainForm.SfGrid(a, 22).Tag = "Loop"

            MainForm.SfGrid(a, 23).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 23).Text = "o"
            MainForm.SfGrid(a, 23).Tag = "Pause"
            MainForm.SfGrid(a, 24).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 24).Text = "o"
            MainForm.SfGrid(a, 24).Tag = "Hold"

            MainForm.SfGrid(a, 25).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 25).Text = "o"
            MainForm.SfGrid(a, 25).Tag = "Jump"
            MainForm.SfGrid(a, 26).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 26).Text = "o"
            MainForm.SfGrid(a, 26).Tag = "Auto"

            MainForm.SfGrid(a, 27).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 27).Tag = "Range Start"
            MainForm.SfGrid(a, 27).Text = "00:00:00"

            MainForm.SfGrid(a, 28).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 28).Tag = "Range End"
            MainForm.SfGrid(a, 28).Text = "00:00:00"

            MainForm.SfGrid(a, 29).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 29).Text = "o"
            MainForm.SfGrid(a, 29).Tag = "Range"

            MainForm.SfGrid(a, 30).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 30).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 30).Tag = "Fade In"
            MainForm.SfGrid(a, 30).Text = "-"

            ' Fade in and fade out share SfGridFadetimeStyle, and the two curve columns share
            ' SfGridFadecurveStyle; each assignment replaces the reference held for the previous
            ' column or row.
            SfGridFadetimeStyle = MainForm.SfGrid.Model.Item(a, 30)
            SfGridFadetimeStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridFadetimeStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridFadetimeStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridFadetimeStyle.TextColor = Color.Black
            SfGridFadetimeStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridFadetimeStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 31).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 31).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 31).Tag = "Fade In Curve"
            MainForm.SfGrid(a, 31).Text = "Linear"

            SfGridFadecurveStyle = MainForm.SfGrid.Model.Item(a, 31)
            SfGridFadecurveStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridFadecurveStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridFadecurveStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridFadecurveStyle.TextColor = Color.Black
            SfGridFadecurveStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridFadecurveStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 32).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 32).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 32).Tag = "Fade Out"
            MainForm.SfGrid(a, 32).Text = "-"

            SfGridFadetimeStyle = MainForm.SfGrid.Model.Item(a, 32)
            SfGridFadetimeStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridFadetimeStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridFadetimeStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridFadetimeStyle.TextColor = Color.Black
            SfGridFadetimeStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridFadetimeStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 33).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 33).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 33).Tag = "Fade Out Curve"
            MainForm.SfGrid(a, 33).Text = "Linear"

            SfGridFadecurveStyle = MainForm.SfGrid.Model.Item(a, 33)
            SfGridFadecurveStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridFadecurveStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridFadecurveStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridFadecurveStyle.TextColor = Color.Black
            SfGridFadecurveStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridFadecurveStyle.HorizontalAlignment = GridHorizontalAlignment.Center


            MainForm.SfGrid(a, 34).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 34).Text = "o"
            MainForm.SfGrid(a, 34).Tag = "Fades"

            ' Output and surround cells start without text.
            MainForm.SfGrid(a, 35).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 35).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 35).Tag = "Output"

            SfGridOutputStyle = MainForm.SfGrid.Model.Item(a, 35)
            SfGridOutputStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridOutputStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridOutputStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridOutputStyle.TextColor = Color.Black
            SfGridOutputStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridOutputStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 36).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 36).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 36).Tag = "Surround"

            SfGridSurroundStyle = MainForm.SfGrid.Model.Item(a, 36)
            SfGridSurroundStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridSurroundStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridSurroundStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridSurroundStyle.TextColor = Color.Black
            SfGridSurroundStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridSurroundStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 37).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 37).Tag = "Volume"
            MainForm.SfGrid(a, 37).Text = "0dB"
            MainForm.SfGrid(a, 37).TextColor = Color.Black

            MainForm.SfGrid(a, 38).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 38).Tag = "Pan"
            MainForm.SfGrid(a, 38).Text = "C"
            MainForm.SfGrid(a, 38).TextColor = Color.Black

            MainForm.SfGrid(a, 39).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 39).Tag = "Vari"
            MainForm.SfGrid(a, 39).Text = "0%"
            MainForm.SfGrid(a, 39).TextColor = Color.Black

            MainForm.SfGrid(a, 40).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 40).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 40).Tag = "Play Group"
            MainForm.SfGrid(a, 40).Text = "-"

            SfGridGroupStyle = MainForm.SfGrid.Model.Item(a, 40)
            SfGridGroupStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridGroupStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridGroupStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridGroupStyle.TextColor = Color.Black
            SfGridGroupStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridGroupStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 41).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 41).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 41).Tag = "Stop Group"
            MainForm.SfGrid(a, 41).Text = "-"

            SfGridGroupStyle = MainForm.SfGrid.Model.Item(a, 41)
            SfGridGroupStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridGroupStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridGroupStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridGroupStyle.TextColor = Color.Black
            SfGridGroupStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridGroupStyle.HorizontalAlignment = GridHorizontalAlignment.Center


            ' MIDI note cells start at "-", which SfGrid_MakeMidiNoteStrings places first in both
            ' note lists.
            MainForm.SfGrid(a, 42).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 42).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 42).Tag = "MIDI In"
            MainForm.SfGrid(a, 42).Text = "-"

            SfGridMidiInNoteStyle = MainForm.SfGrid.Model.Item(a, 42)
            SfGridMidiInNoteStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridMidiInNoteStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridMidiInNoteStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridMidiInNoteStyle.TextColor = Color.Black
            SfGridMidiInNoteStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridMidiInNoteStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 43).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 43).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 43).Tag = "MIDI In Channel"
            MainForm.SfGrid(a, 43).Text = "1"

            SfGridMidichannelStyle = MainForm.SfGrid.Model.Item(a, 43)
            SfGridMidichannelStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridMidichannelStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridMidichannelStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridMidichannelStyle.TextColor = Color.Black
            SfGridMidichannelStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridMidichannelStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 44).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 44).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 44).Tag = "MIDI Out"
            MainForm.SfGrid(a, 44).Text = "-"

            SfGridMidiOutNoteStyle = MainForm.SfGrid.Model.Item(a, 44)
            SfGridMidiOutNoteStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridMidiOutNoteStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridMidiOutNoteStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridMidiOutNoteStyle.TextColor = Color.Black
            SfGridMidiOutNoteStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridMidiOutNoteStyle.HorizontalAlignment = GridHorizontalAlignment.Center

            MainForm.SfGrid(a, 45).CellType = GridCellTypeName.ComboBox
            MainForm.SfGrid(a, 45).CellAppearance = GridCellAppearance.Flat
            MainForm.SfGrid(a, 45).Tag = "MIDI Out Channel"
            MainForm.SfGrid(a, 45).Text = "1"

            SfGridMidichannelStyle = MainForm.SfGrid.Model.Item(a, 45)
            SfGridMidichannelStyle.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
            SfGridMidichannelStyle.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Hide
            SfGridMidichannelStyle.BackColor = MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor
            SfGridMidichannelStyle.TextColor = Color.Black
            SfGridMidichannelStyle.VerticalAlignment = GridVerticalAlignment.Middle
            SfGridMidichannelStyle.HorizontalAlignment = GridHorizontalAlignment.Center


            MainForm.SfGrid(a, 46).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 46).Text = "o"
            MainForm.SfGrid(a, 46).Tag = "MIDI"

            ' GPI/O in and out are static text starting at "-"; the GPI/O toggle in column 49 uses
            ' the Wingdings style.
            MainForm.SfGrid(a, 47).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 47).Tag = "GPIO In"
            MainForm.SfGrid(a, 47).Text = "-"
            MainForm.SfGrid(a, 47).TextColor = Color.Black

            MainForm.SfGrid(a, 48).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 48).Tag = "GPIO Out"
            MainForm.SfGrid(a, 48).Text = "-"
            MainForm.SfGrid(a, 48).TextColor = Color.Black

            MainForm.SfGrid(a, 49).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 49).Text = "o"
            MainForm.SfGrid(a, 49).Tag = "GPIO"

            MainForm.SfGrid(a, 50).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 50).Tag = "MTC Start"
            MainForm.SfGrid(a, 50).Text = "00:00:00:00"

            MainForm.SfGrid(a, 51).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 51).Tag = "MTC Stop"
            MainForm.SfGrid(a, 51).Text = "00:00:00:00"

            MainForm.SfGrid(a, 52).CellType = GridCellTypeName.Static
            MainForm.SfGrid(a, 52).Text = "o"
            MainForm.SfGrid(a, 52).Tag = "MTC"

        Next

    End Sub

    Private Sub SfGrid_Testvalues()

    End Sub

    ''' <summary>
    ''' Lets the user pick the cell font, limited to sizes 8 to 16, with no effects or colour
    ''' choice. OK writes the name, size and style into SfGridGlobalGridStyle, spreads it over the
    ''' text columns and soundlists, and gives the progress bars the same font. Cancel leaves
    ''' everything unchanged.
    ''' </summary>
    Public Sub Change_Global_Grid_Font_Dialog()

        FontDialog.AllowScriptChange = False
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.MinSize = 8
        FontDialog.MaxSize = 16
        FontDialog.ShowColor = False

        ' The dialog opens on the current global font.
        FontDialog.Font = New Font(SfGridGlobalGridStyle.Font.Facename, SfGridGlobalGridStyle.Font.Size, SfGridGlobalGridStyle.Font.FontStyle)

        If FontDialog.ShowDialog() = DialogResult.Cancel Then

            Return

        Else

            SfGridGlobalGridStyle.Font.Facename = FontDialog.Font.Name
            SfGridGlobalGridStyle.Font.Size = FontDialog.Font.Size
            SfGridGlobalGridStyle.Font.FontStyle = FontDialog.Font.Style

            Change_Global_Grid_Font(SfGridGlobalGridStyle)
            Set_Progressbar_Font(New System.Drawing.Font(FontDialog.Font.Name, FontDialog.Font.Size, FontDialog.Font.Style))

        End If

    End Sub

    ''' <summary>
    ''' Applies SfGridGlobalGridStyle to every text column, each found by its SfG_ index, then
    ''' rebuilds what that style overwrote: status looks, red missing-sound text, and the soundlist
    ''' boxes' font and colour. The style argument feeds only the soundlist boxes; the cells always
    ''' take SfGridGlobalGridStyle, which is what every caller in this module passes.
    ''' </summary>
    Public Sub Change_Global_Grid_Font(ByVal style As GridStyleInfo)

        ' Any error jumps to L0, skipping the remaining steps but still ending the update and
        ' refreshing the grid.
        On Error GoTo L0

        MainForm.SfGrid.BeginUpdate()

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Key, MainForm.SfGrid.RowCount, SfG_Key), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Info, MainForm.SfGrid.RowCount, SfG_Info), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Time, MainForm.SfGrid.RowCount, SfG_Time), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Countdown, MainForm.SfGrid.RowCount, SfG_Countdown), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Length, MainForm.SfGrid.RowCount, SfG_Length), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeStart, MainForm.SfGrid.RowCount, SfG_RangeStart), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeEnd, MainForm.SfGrid.RowCount, SfG_RangeEnd), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeIn, MainForm.SfGrid.RowCount, SfG_FadeIn), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeInCurve, MainForm.SfGrid.RowCount, SfG_FadeInCurve), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOut, MainForm.SfGrid.RowCount, SfG_FadeOut), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOutCurve, MainForm.SfGrid.RowCount, SfG_FadeOutCurve), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Output, MainForm.SfGrid.RowCount, SfG_Output), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Surround, MainForm.SfGrid.RowCount, SfG_Surround), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Volume, MainForm.SfGrid.RowCount, SfG_Volume), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Pan, MainForm.SfGrid.RowCount, SfG_Pan), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Varispeed, MainForm.SfGrid.RowCount, SfG_Varispeed), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_PlayGroup, MainForm.SfGrid.RowCount, SfG_PlayGroup), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_StopGroup, MainForm.SfGrid.RowCount, SfG_StopGroup), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiIn, MainForm.SfGrid.RowCount, SfG_MidiIn), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiInChannel, MainForm.SfGrid.RowCount, SfG_MidiInChannel), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOut, MainForm.SfGrid.RowCount, SfG_MidiOut), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOutChannel, MainForm.SfGrid.RowCount, SfG_MidiOutChannel), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOIn, MainForm.SfGrid.RowCount, SfG_GPIOIn), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOOut, MainForm.SfGrid.RowCount, SfG_GPIOOut), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStart, MainForm.SfGrid.RowCount, SfG_MTCStart), SfGridGlobalGridStyle)
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStop, MainForm.SfGrid.RowCount, SfG_MTCStop), SfGridGlobalGridStyle)
        ' Status is styled right before Update_Status_Cells_After_Font_Change, which calls
        ' Set_Status again for every row from its current text.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Status, MainForm.SfGrid.RowCount, SfG_Status), SfGridGlobalGridStyle)

        Update_Status_Cells_After_Font_Change()

        ' SfGridGlobalGridStyle sets the grid font colour, which also reaches the missing-sound
        ' cells. Update_Sound_Cells_After_Font_Change has to follow so the red colour is restored
        ' from the "(?)" text.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Sound, MainForm.SfGrid.RowCount, SfG_Sound), SfGridGlobalGridStyle)
        Update_Sound_Cells_After_Font_Change()

        ' All 64 boxes get a new Font built from the style's face, size and style, plus its text
        ' colour.
        For a As Integer = 1 To 64
            With SfGrid_SoundlistArray(a)
                .Font = New System.Drawing.Font(style.Font.Facename, style.Font.Size, style.Font.FontStyle)
                .ForeColor = style.TextColor
            End With
        Next

        ' Refreshing the soundlist cells makes the hosted boxes redraw with the new font.
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

        ' This has to come after the boxes' fonts change, since it derives the italic and
        ' underline fonts from box 1.
        Define_Special_HostedSoundlist_Fonts()

        Focus_All_Soundlist_Entries()

L0:
        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Same dialog setup as for the cell font. OK writes the choice into SfGridColumnHeaderStyle
    ''' and applies it to row 0 starting at column 0, so the corner cell changes too.
    ''' </summary>
    Public Sub Change_Global_Column_Header_Font_Dialog()

        FontDialog.AllowScriptChange = False
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.MinSize = 8
        FontDialog.MaxSize = 16
        FontDialog.ShowColor = False

        FontDialog.Font = New Font(SfGridColumnHeaderStyle.Font.Facename, SfGridColumnHeaderStyle.Font.Size, SfGridColumnHeaderStyle.Font.FontStyle)

        If FontDialog.ShowDialog() = DialogResult.Cancel Then

            Return

        Else

            SfGridColumnHeaderStyle.Font.Facename = FontDialog.Font.Name
            SfGridColumnHeaderStyle.Font.Size = FontDialog.Font.Size
            SfGridColumnHeaderStyle.Font.FontStyle = FontDialog.Font.Style

            MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, 0, MainForm.SfGrid.ColCount), SfGridColumnHeaderStyle)

        End If


    End Sub

    ''' <summary>
    ''' Works like the column header dialog, but for row header column 0 on rows 1 to RowCount.
    ''' </summary>
    Public Sub Change_Global_Row_Header_Font_Dialog()

        FontDialog.AllowScriptChange = False
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.MinSize = 8
        FontDialog.MaxSize = 16
        FontDialog.ShowColor = False

        FontDialog.Font = New Font(SfGridRowHeaderStyle.Font.Facename, SfGridRowHeaderStyle.Font.Size, SfGridRowHeaderStyle.Font.FontStyle)

        If FontDialog.ShowDialog() = DialogResult.Cancel Then

            Return

        Else

            SfGridRowHeaderStyle.Font.Facename = FontDialog.Font.Name
            SfGridRowHeaderStyle.Font.Size = FontDialog.Font.Size
            SfGridRowHeaderStyle.Font.FontStyle = FontDialog.Font.Style

            MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, MainForm.SfGrid.RowCount, 0), SfGridRowHeaderStyle)

        End If

    End Sub

    ''' <summary>
    ''' Shows the colour dialog with the current colour of the grid part named as in
    ''' Set_Global_Color and applies the chosen colour. Cancel changes nothing.
    ''' </summary>
    Public Sub Change_Global_Color_Dialog(ByVal part As String)

        ' Custom colours are allowed, and the dialog opens fully expanded.
        ColorDialog.AllowFullOpen = True
        ColorDialog.AnyColor = True
        ColorDialog.FullOpen = True

        ' The dialog starts on the part's current colour. A part name not listed keeps whatever
        ' colour the dialog held last, and Set_Global_Color then matches no case and only
        ' refreshes.
        Select Case part
            Case "Grid Font" : ColorDialog.Color = SfGridGlobalGridStyle.TextColor
            Case "Row" : ColorDialog.Color = T5_GridDefaultBackColor
            Case "Alternating Row" : ColorDialog.Color = T5_GridAlternatingBackColor
            Case "Grid Border" : ColorDialog.Color = T5_GridBorderColor
            Case "Column Header Font" : ColorDialog.Color = SfGridColumnHeaderStyle.TextColor
            Case "Column Header Back" : ColorDialog.Color = MainForm.SfGrid.BaseStylesMap("Column Header").StyleInfo.BackColor
            Case "Row Header Font" : ColorDialog.Color = SfGridRowHeaderStyle.TextColor
            Case "Row Header Back" : ColorDialog.Color = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
            Case "Row Highlight" : ColorDialog.Color = T4_HighlightColor
            Case "Channel Selection" : ColorDialog.Color = T4_ChannelSelectionColor
            Case "Grid Background" : ColorDialog.Color = MainForm.SfGrid.Properties.BackgroundColor
        End Select

        If ColorDialog.ShowDialog() = DialogResult.Cancel Then

            Return

        End If

        Set_Global_Color(part, ColorDialog.Color)

    End Sub

    ''' <summary>
    ''' Colours one part of the grid: the cell text ("Grid Font"), the odd and even channel rows
    ''' ("Row", "Alternating Row"), the grid lines, the column and row header text and back, the
    ''' highlighted soundlist entry, the selected channel's row header or the area outside the cells.
    ''' </summary>
    Public Sub Set_Global_Color(ByVal part As String, ByVal newcolor As Color)

        ' The whole change sits inside one update. "Grid Font" also nests
        ' Change_Global_Grid_Font's own BeginUpdate and EndUpdate inside it.
        MainForm.SfGrid.BeginUpdate()

        Select Case part

            Case "Grid Font"

                ' Text colour reaches the cells only through the global style, so the whole cell
                ' font routine runs again.
                SfGridGlobalGridStyle.TextColor = newcolor
                Change_Global_Grid_Font(SfGridGlobalGridStyle)

            Case "Row", "Alternating Row"

                ' Only the named colour is replaced, and the Standard base style always takes the
                ' row colour.
                If part = "Row" Then T5_GridDefaultBackColor = newcolor Else T5_GridAlternatingBackColor = newcolor
                MainForm.SfGrid.BaseStylesMap("Standard").StyleInfo.BackColor = T5_GridDefaultBackColor

                ' Odd rows take the row colour and even rows the alternating one, the hosted
                ' soundlists included.
                Dim SfG_Temp_RowStyle As New GridStyleInfo
                For a As Integer = 1 To 64
                    ' Example: row 3 takes T5_GridDefaultBackColor and row 4 takes
                    ' T5_GridAlternatingBackColor; with both at GhostWhite, the rows look uniform.
                    SfG_Temp_RowStyle.BackColor = If(a Mod 2 = 0, T5_GridAlternatingBackColor, T5_GridDefaultBackColor)
                    MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(a, 1, a, MainForm.SfGrid.ColCount), SfG_Temp_RowStyle)
                    SfGrid_SoundlistArray(a).BackColor = SfG_Temp_RowStyle.BackColor
                Next
                ' The status cells take their back colour from their status again.
                Update_Status_Cells_After_Font_Change()

            Case "Grid Border"

                ' The three line colours are kept equal, so resizing lines, fixed lines and grid
                ' lines look the same.
                T5_GridBorderColor = newcolor
                MainForm.SfGrid.Properties.ResizingCellsLinesColor = T5_GridBorderColor
                MainForm.SfGrid.Properties.FixedLinesColor = T5_GridBorderColor
                MainForm.SfGrid.GridLineColor = T5_GridBorderColor

            Case "Column Header Font"

                SfGridColumnHeaderStyle.TextColor = newcolor
                ' Applies to row 0 starting at column 0, so the corner cell is included.
                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, 0, MainForm.SfGrid.ColCount), SfGridColumnHeaderStyle)

            Case "Column Header Back"

                ' The corner cell takes the "Header" style.
                MainForm.SfGrid.BaseStylesMap("Header").StyleInfo.BackColor = newcolor
                ' Row headers are not changed here; they use their own "Row Header" base style.
                MainForm.SfGrid.BaseStylesMap("Column Header").StyleInfo.BackColor = newcolor

            Case "Row Header Font", "Row Header Back", "Channel Selection"

                ' Row header text, row header back and selection colour share the repainting
                ' below; only one of the three If lines takes effect per call.
                If part = "Row Header Font" Then SfGridRowHeaderStyle.TextColor = newcolor
                If part = "Row Header Back" Then MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor = newcolor
                If part = "Channel Selection" Then T4_ChannelSelectionColor = newcolor

                ' The row headers are painted again in these colours, with the selected channel or
                ' channel range marked.
                If SfGrid_RangeIsActive Then
                    SfGrid_Mark_Grid_Range(SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
                Else
                    ' Without a range, any old range mark is removed before the previously
                    ' selected channel is marked.
                    SfGrid_Remove_Grid_Range_Mark()
                    SfGrid_Mark_Channel(SfGrid_Previous_Row_Selection)
                End If

            Case "Row Highlight"

                T4_HighlightColor = newcolor
                ' A new brush matches the new colour, and each box is invalidated so its
                ' owner-draw handler paints with it.
                T4_HighlightBrush = New SolidBrush(newcolor)
                For a As Integer = 1 To 64
                    SfGrid_SoundlistArray(a).Invalidate()
                Next

            Case "Grid Background"

                MainForm.SfGrid.Properties.BackgroundColor = newcolor

        End Select

        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Resets cell, progress-bar, column-header and row-header fonts to Segoe UI 9 regular and the
    ''' grid colours to those Setup_Grid starts with, after a confirmation.
    ''' </summary>
    Public Sub Reset_Global_Font_Styles()

        Dim result As DialogResult

        If UILanguage = "english" Then
            ' Button2 makes Cancel the default, so pressing Enter alone does not reset anything.
            result = MessageBox.Show("This will reset all Fonts to their default values.", "Reset Fonts",
                                     MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        Else
            result = MessageBox.Show("Alle Fonts werden auf die Standardwerte zurück gesetzt.", "Fonts zurück setzen",
                                     MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        End If

        If result = DialogResult.Cancel Then

            Return

        Else

            ' The cell font, including black text, goes first and takes the same path as the font
            ' dialog. Then come the progress bars and headers, and finally every colour through
            ' Set_Global_Color.
            SfGridGlobalGridStyle.Font.Facename = "Segoe UI"
            SfGridGlobalGridStyle.Font.Size = 9
            SfGridGlobalGridStyle.Font.FontStyle = System.Drawing.FontStyle.Regular
            SfGridGlobalGridStyle.TextColor = Color.Black

            Change_Global_Grid_Font(SfGridGlobalGridStyle)
            Set_Progressbar_Font(New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Regular))

            SfGridColumnHeaderStyle.Font.Facename = "Segoe UI"
            SfGridColumnHeaderStyle.Font.Size = 9
            SfGridColumnHeaderStyle.Font.FontStyle = System.Drawing.FontStyle.Regular
            SfGridColumnHeaderStyle.TextColor = Color.Black
            MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, 0, MainForm.SfGrid.ColCount), SfGridColumnHeaderStyle)

            SfGridRowHeaderStyle.Font.Facename = "Segoe UI"
            SfGridRowHeaderStyle.Font.Size = 9
            SfGridRowHeaderStyle.Font.FontStyle = System.Drawing.FontStyle.Regular
            SfGridRowHeaderStyle.TextColor = Color.Black
            MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, MainForm.SfGrid.RowCount, 0), SfGridRowHeaderStyle)

            ' Both row colours go back to GhostWhite, so no banding remains after the reset.
            Set_Global_Color("Row", Color.GhostWhite)
            Set_Global_Color("Alternating Row", Color.GhostWhite)
            Set_Global_Color("Grid Border", Color.DarkGray)
            ' T4_GrayBlue is the header colour that SfGrid_Initialize_Grid starts with. The
            ' highlight values below equal T4_HighlightColor's first value, and
            ' SystemColors.Window becomes the colour outside the cells.
            Set_Global_Color("Column Header Back", T4_GrayBlue)
            Set_Global_Color("Row Header Back", T4_GrayBlue)
            Set_Global_Color("Channel Selection", Color.SlateGray)
            Set_Global_Color("Row Highlight", Color.FromArgb(176, 196, 222))
            Set_Global_Color("Grid Background", SystemColors.Window)

        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a font for one column, given by its SfG_ index. Text columns take the
    ''' font through ChangeCells, and the progress column through the progress-bar renderer. Status
    ''' and sound cells are rebuilt afterwards, and the soundlist column changes the 64 hosted
    ''' boxes. Any other index, such as a button column, shows the dialog but changes nothing.
    ''' </summary>
    Public Sub Change_Column_Font(column_index As Integer)

        Dim SfG_Temp_GridStyle As New GridStyleInfo

        ' Errors jump to L1, which still ends the update and refreshes the grid.
        On Error GoTo L1

        FontDialog.AllowScriptChange = False
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.MinSize = 8
        FontDialog.MaxSize = 16
        FontDialog.ShowColor = False

        ' The dialog opens on the column's current font: box 1 for soundlists, the renderer font
        ' for progress, and row 1's cell font otherwise.
        Select Case column_index
            Case SfG_Soundlist
                FontDialog.Font = SfGrid_SoundlistArray(1).Font
            Case SfG_Progress
                FontDialog.Font = Get_Progressbar_Font(New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Regular))
            Case Else
                FontDialog.Font = New Font(MainForm.SfGrid(1, column_index).Font.Facename, MainForm.SfGrid(1, column_index).Font.Size, MainForm.SfGrid(1, column_index).Font.FontStyle)
        End Select

        If FontDialog.ShowDialog() = DialogResult.Cancel Then

            ' Cancel returns before BeginUpdate, so no update is left open.
            Return

        End If

        SfG_Temp_GridStyle.Font.Facename = FontDialog.Font.Name
        SfG_Temp_GridStyle.Font.Size = FontDialog.Font.Size
        SfG_Temp_GridStyle.Font.FontStyle = FontDialog.Font.Style

        MainForm.SfGrid.BeginUpdate()

        Select Case column_index

            Case SfG_Key, SfG_Info, SfG_Time, SfG_Countdown, SfG_Length, SfG_RangeStart, SfG_RangeEnd,
         SfG_FadeIn, SfG_FadeInCurve, SfG_FadeOut, SfG_FadeOutCurve, SfG_Output, SfG_Surround,
         SfG_Volume, SfG_Pan, SfG_Varispeed, SfG_PlayGroup, SfG_StopGroup, SfG_MidiIn, SfG_MidiInChannel,
         SfG_MidiOut, SfG_MidiOutChannel, SfG_GPIOIn, SfG_GPIOOut, SfG_MTCStart, SfG_MTCStop

                ' Example: with column_index equal to SfG_Volume, the volume cells of rows 1 to
                ' RowCount take the chosen font.
                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, column_index, MainForm.SfGrid.RowCount, column_index), SfG_Temp_GridStyle)

            Case SfG_Progress

                Set_Progressbar_Font(New System.Drawing.Font(FontDialog.Font.Name, FontDialog.Font.Size, FontDialog.Font.Style))

            Case SfG_Status

                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Status, MainForm.SfGrid.RowCount, SfG_Status), SfG_Temp_GridStyle)
                ' Set_Status runs again for each row, so the state look is rebuilt over the new
                ' font.
                Update_Status_Cells_After_Font_Change()

            Case SfG_Sound

                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Sound, MainForm.SfGrid.RowCount, SfG_Sound), SfG_Temp_GridStyle)
                Update_Sound_Cells_After_Font_Change()

            Case SfG_Soundlist

                ' The soundlist boxes are ListBoxes rather than grid cells, so each is changed on
                ' its own before their cells are refreshed.
                For a As Integer = 1 To 64
                    With SfGrid_SoundlistArray(a)
                        .Font = New System.Drawing.Font(SfG_Temp_GridStyle.Font.Facename, SfG_Temp_GridStyle.Font.Size, SfG_Temp_GridStyle.Font.FontStyle)
                    End With
                Next

                MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

                Define_Special_HostedSoundlist_Fonts()

                Focus_All_Soundlist_Entries()

        End Select

L1:

        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Reads each status cell's displayed text, in English or German, maps it to a status key and
    ''' passes that to Set_Status, so the cell's look is rebuilt from its state. Example: "Spielt"
    ''' and "Play" both become "Play", "Dateifehler!" becomes "Error", and an empty cell becomes
    ''' "Neutral". Text matching no case keeps the key of the previous row, since mystring is
    ''' declared outside the loop.
    ''' </summary>
    Public Sub Update_Status_Cells_After_Font_Change()

        Dim mystring As String = ""

        For a As Short = 1 To 64

            Select Case MainForm.SfGrid(a, SfG_Status).Text

                Case "-"
                    mystring = "-"
                Case "Ready", "Bereit"
                    mystring = "Ready"
                Case "File Error!", "Dateifehler!"
                    mystring = "Error"
                Case ""
                    mystring = "Neutral"
                Case "Play", "Spielt"
                    mystring = "Play"
                Case "Pause", "Pausiert"
                    mystring = "Pause"

            End Select

            Set_Status(a, mystring)

        Next

    End Sub

    ''' <summary>
    ''' Sounds without the marker take SfGridGlobalGridStyle.TextColor, so a "Grid Font" colour
    ''' change reaches them through this routine.
    ''' </summary>
    Public Sub Update_Sound_Cells_After_Font_Change()

        ' after font change and also at channel recall

        For a As Short = 1 To 64
            ' Sound names containing "(?)" are shown in red and all others in the grid font colour.
            ' The same routine runs after a channel recall.
            If (MainForm.SfGrid(a, SfG_Sound).Text.Contains("(?)")) Then
                MainForm.SfGrid(a, SfG_Sound).TextColor = Color.Red
            Else
                MainForm.SfGrid(a, SfG_Sound).TextColor = SfGridGlobalGridStyle.TextColor
            End If
        Next

    End Sub

    ''' <summary>
    ''' Puts one column back to Segoe UI 9 regular without a dialog, using the same per-column cases
    ''' as Change_Column_Font. An index outside those cases only ends the update and refreshes.
    ''' </summary>
    Public Sub Reset_Column_Style(column_index As Integer)

        Dim SfG_Temp_DefaultStyle As New GridStyleInfo

        SfG_Temp_DefaultStyle.Font.Facename = "Segoe UI"
        SfG_Temp_DefaultStyle.Font.Size = 9
        SfG_Temp_DefaultStyle.Font.FontStyle = System.Drawing.FontStyle.Regular

        MainForm.SfGrid.BeginUpdate()

        Select Case column_index

            Case SfG_Key, SfG_Info, SfG_Time, SfG_Countdown, SfG_Length, SfG_RangeStart, SfG_RangeEnd,
                 SfG_FadeIn, SfG_FadeInCurve, SfG_FadeOut, SfG_FadeOutCurve, SfG_Output, SfG_Surround,
                 SfG_Volume, SfG_Pan, SfG_Varispeed, SfG_PlayGroup, SfG_StopGroup, SfG_MidiIn, SfG_MidiInChannel,
                 SfG_MidiOut, SfG_MidiOutChannel, SfG_GPIOIn, SfG_GPIOOut, SfG_MTCStart, SfG_MTCStop

                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, column_index, MainForm.SfGrid.RowCount, column_index), SfG_Temp_DefaultStyle)

            Case SfG_Progress

                Set_Progressbar_Font(New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Regular))

            Case SfG_Status

                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Status, MainForm.SfGrid.RowCount, SfG_Status), SfG_Temp_DefaultStyle)
                Update_Status_Cells_After_Font_Change()

            Case SfG_Sound

                MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Sound, MainForm.SfGrid.RowCount, SfG_Sound), SfG_Temp_DefaultStyle)
                Update_Sound_Cells_After_Font_Change()

            Case SfG_Soundlist

                For a As Integer = 1 To 64
                    With SfGrid_SoundlistArray(a)
                        .Font = New System.Drawing.Font(SfG_Temp_DefaultStyle.Font.Facename, SfG_Temp_DefaultStyle.Font.Size, SfG_Temp_DefaultStyle.Font.FontStyle)
                    End With
                Next

                MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

                Define_Special_HostedSoundlist_Fonts()

                Focus_All_Soundlist_Entries()

        End Select

        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Resets only the global cell font, not its text colour, and applies it to all text columns
    ''' again. This also overwrites per-column fonts set through Change_Column_Font, and the
    ''' progress bars go back to Segoe UI 9 as well.
    ''' </summary>
    Public Sub Reset_All_Column_Styles()

        SfGridGlobalGridStyle.Font.Facename = "Segoe UI"
        SfGridGlobalGridStyle.Font.Size = 9
        SfGridGlobalGridStyle.Font.FontStyle = System.Drawing.FontStyle.Regular

        Change_Global_Grid_Font(SfGridGlobalGridStyle)
        Set_Progressbar_Font(New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Regular))

    End Sub

    ''' <summary>
    ''' Reaches the progress-bar font through reflection. The renderer of cell (1, SfG_Progress) is
    ''' asked for its non-public instance field "progressBar", the GridProgressBar that draws the
    ''' bars. If the renderer has no field of that name, GetField returns Nothing and the next call
    ''' throws.
    ''' </summary>
    Public Sub Set_Progressbar_Font(fnt As System.Drawing.Font)

        Dim ProgressbarRenderer As Syncfusion.Windows.Forms.Grid.GridProgressBarCellRenderer =
            CType(MainForm.SfGrid.GetCellRenderer(1, SfG_Progress), GridProgressBarCellRenderer)

        Dim Field = ProgressbarRenderer.GetType().GetField("progressBar", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

        Dim progress As GridProgressBar = CType(Field.GetValue(ProgressbarRenderer), GridProgressBar)

        progress.Font = fnt
        ' The font is set once on the renderer and rows 1 to 64 are refreshed, relying on that
        ' renderer drawing every cell of the column.
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Progress, 64, SfG_Progress))

    End Sub

    Public Function Get_Progressbar_Font(fnt As System.Drawing.Font) As System.Drawing.Font

        Dim ProgressbarRenderer As Syncfusion.Windows.Forms.Grid.GridProgressBarCellRenderer =
            CType(MainForm.SfGrid.GetCellRenderer(1, SfG_Progress), GridProgressBarCellRenderer)

        ' Uses the same reflection path as Set_Progressbar_Font. The argument is not used, so
        ' the result is always the font currently on the progress-bar renderer.
        Dim Field = ProgressbarRenderer.GetType().GetField("progressBar", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

        Dim progress As GridProgressBar = CType(Field.GetValue(ProgressbarRenderer), GridProgressBar)

        Return progress.Font

    End Function

    ''' <summary>
    ''' Sets rows 1 to 64 to one height, while header row 0 keeps its 24 pixels. The check against
    ''' row 1 skips all work when nothing changes. Example: 30 with rows at 24 sets all 64 rows to
    ''' 30 and redraws once; a second call with 30 does nothing.
    ''' </summary>
    Public Sub Set_Grid_Height(row_height As Integer)

        If row_height <> MainForm.SfGrid.RowHeights(1) Then

            MainForm.SfGrid.BeginUpdate()

            For a As Integer = 1 To 64
                MainForm.SfGrid.RowHeights(a) = row_height
            Next

            MainForm.SfGrid.EndUpdate()
            MainForm.SfGrid.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' After hiding, the fixed-column count is applied again and the column checkboxes are updated,
    ''' so both match the new visible set.
    ''' </summary>
    Public Sub Hide_Columns(column_index As Integer)

        MainForm.SfGrid.Cols.Hidden(column_index) = True
        Set_Fixed_Colums(SfGrid_FixedColumns)
        ColumnsSetup.Set_Checkboxes_Based_On_Column_Status()

    End Sub

    Public Sub Define_Special_HostedSoundlist_Fonts()

        ' Gets the font style of the first soundlist and adds italic/underline font effects

        Dim currentstyle, currentstyle2 As System.Drawing.FontStyle
        ' Example: box 1 in bold Segoe UI 9 gives bold italic for Missing and bold underline for
        ' Caption, both Segoe UI 9. Box 1 stands for all boxes, which this module always gives the
        ' same font.
        currentstyle = SfGrid_SoundlistArray(1).Font.Style
        currentstyle2 = SfGrid_SoundlistArray(1).Font.Style
        currentstyle = currentstyle Or FontStyle.Italic
        SfGrid_HostedSoundlist_Font_Missing = New Font(SfGrid_SoundlistArray(1).Font.Name, SfGrid_SoundlistArray(1).Font.Size, currentstyle)
        currentstyle2 = currentstyle2 Or FontStyle.Underline
        SfGrid_HostedSoundlist_Font_Caption = New Font(SfGrid_SoundlistArray(1).Font.Name, SfGrid_SoundlistArray(1).Font.Size, currentstyle2)

    End Sub

    ''' <summary>
    ''' Each call adds another Tick handler, so it should be paired with Stop_SfGrid_Level_Timer,
    ''' which removes one. Two starts without a stop would run the tick routine twice per tick. At
    ''' 50 ms the timer ticks about 20 times per second.
    ''' </summary>
    Public Sub Start_SfGrid_Level_Timer()

        AddHandler SfGrid_Level_Timer.Tick, AddressOf SfGrid_Level_Timer_Tick

        SfGrid_Level_Timer.Interval = 50

        'Setting the Enabled property to True

        SfGrid_Level_Timer.Enabled = True
        SfGrid_Level_Timer.Start()

    End Sub

    Public Sub Stop_SfGrid_Level_Timer()

        SfGrid_Level_Timer.Stop()
        SfGrid_Level_Timer.Enabled = False
        RemoveHandler SfGrid_Level_Timer.Tick, AddressOf SfGrid_Level_Timer_Tick

    End Sub

    ''' <summary>
    ''' For each playing channel, writes an empty value into its level cell every tick, so the cell
    ''' keeps changing while the channel plays and is drawn again. Nothing is written while the
    ''' level column is hidden. Channels that are not playing are not touched.
    ''' </summary>
    Public Sub SfGrid_Level_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        'Find out if player is playing...
        For a As Short = 1 To 64
            ' VB's And evaluates both sides, so ADJS_ChannelIsPlaying is called for all 64
            ' channels on every tick, even while the level column is hidden.
            If FENNEVIA.ADJS_ChannelIsPlaying(a) And MainForm.SfGrid.Cols.Hidden(SfG_Level) = False Then
                MainForm.SfGrid(a, SfG_Level).CellValue = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the note names for the MIDI drop-downs. Each list gets "-" first, then 128 entries of
    ''' the form "name octave (number)" for notes 0 to 127. MIDI in then gets "Matrix" and
    ''' "AutoSel", and MIDI out gets "Matrix". octoffset decides whether octaves start at -2 or 0,
    ''' and a second call appends a second full set.
    ''' </summary>
    Public Sub SfGrid_MakeMidiNoteStrings(octoffset As Boolean)

        Dim currentnote, currentoctave, n_number As Integer
        Dim NoteBase As String()
        ReDim NoteBase(11)
        NoteBase(0) = "C"
        NoteBase(1) = "C#"
        NoteBase(2) = "D"
        NoteBase(3) = "D#"
        NoteBase(4) = "E"
        NoteBase(5) = "F"
        NoteBase(6) = "F#"
        NoteBase(7) = "G"
        NoteBase(8) = "G#"
        NoteBase(9) = "A"
        NoteBase(10) = "A#"
        NoteBase(11) = "B"
        currentnote = 0
        SfGridMidiInNoteCollection.Add("-")
        SfGridMidiOutNoteCollection.Add("-")
        Dim octa As Integer
        If octoffset = True Then
            octa = -2
        Else
            octa = 0
        End If
        ' With octoffset True, note 0 is "C-2 (0)", note 60 is "C3 (60)" and note 127 is "G8
        ' (127)". With False, they are "C0 (0)", "C5 (60)" and "G10 (127)".
        For currentoctave = octa To 10
            For n_number = 0 To 11
                Dim useroutput As String = (NoteBase(n_number) & currentoctave & " (" & currentnote & ")")
                SfGridMidiInNoteCollection.Add(useroutput)
                SfGridMidiOutNoteCollection.Add(useroutput)
                currentnote = currentnote + 1
                ' The octave loop covers 13 or 11 octaves of 12 notes, more than 128, so the jump
                ' to bye stops right after note 127.
                If currentnote = 128 Then GoTo bye
            Next
        Next
bye:

        ' After one call, the MIDI in list holds 131 entries and the MIDI out list 130.
        SfGridMidiInNoteCollection.Add("Matrix")
        SfGridMidiInNoteCollection.Add("AutoSel")
        SfGridMidiOutNoteCollection.Add("Matrix")

    End Sub

    ''' <summary>
    ''' Labels the key column of rows 1 to 48 with function-key names in four blocks of twelve: F1
    ''' to F12, then with Shift, Ctrl (Strg in German) and Alt. Example: row 30 becomes "Ctrl/F6",
    ''' since 30 minus 24 is 6. Rows 49 to 64 get no label, and rows 25 to 36 stay empty when
    ''' UILanguage is neither "english" nor "deutsch".
    ''' </summary>
    Private Sub SfGrid_Apply_KeyShortcuts()
        For a As Integer = 1 To 48
            If a > 0 And a < 13 Then
                MainForm.SfGrid(a, SfG_Key).Text = "F" & a
            End If
            If a > 12 And a < 25 Then
                ' Subtraction binds tighter than &, so the number is computed before it is joined
                ' to the text.
                MainForm.SfGrid(a, SfG_Key).Text = "Shift/F" & a - 12
            End If
            If a > 24 And a < 37 Then
                If UILanguage = "english" Then
                    MainForm.SfGrid(a, SfG_Key).Text = "Ctrl/F" & a - 24
                ElseIf UILanguage = "deutsch" Then
                    MainForm.SfGrid(a, SfG_Key).Text = "Strg/F" & a - 24
                End If
            End If
            If a > 36 And a < 49 Then
                MainForm.SfGrid(a, SfG_Key).Text = "Alt/F" & a - 36
            End If
        Next
    End Sub

    ''' <summary>
    ''' Registers a font in two ways. The file at a relative resources path, resolved against the
    ''' current working directory, is added to the private fonts collection. The given bytes are
    ''' copied into unmanaged memory, passed to Syncfusion's FontUtil.AddMemoryFont, and the memory
    ''' is then released. The returned size-9 font is built from the collection's first family,
    ''' which comes from the added file.
    ''' </summary>
    Private Function InitializeResourceFont(ByVal resourceFont As Byte()) As Font

        Dim mem As IntPtr
        fonts.AddFontFile("..\..\Resources\BravaRia.ttf")

        ' Save the font to memory.
        mem = Runtime.InteropServices.Marshal.AllocCoTaskMem(resourceFont.Length)
        Runtime.InteropServices.Marshal.Copy(resourceFont, 0, mem, resourceFont.Length)
        Syncfusion.Drawing.FontUtil.AddMemoryFont(mem, resourceFont.Length)
        Runtime.InteropServices.Marshal.FreeCoTaskMem(mem)

        Return New Font(fonts.Families(0), 9)

    End Function


End Module
