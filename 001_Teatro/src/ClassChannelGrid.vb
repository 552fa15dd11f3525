Option Strict On
Option Explicit On
Option Infer Off

Imports C1.Win.C1FlexGrid


Public Class ClassChannelGrid
    Inherits C1.Win.C1FlexGrid.C1FlexGrid


    ''' <summary>
    ''' Builds a fixed grid of 52 columns and 65 rows. The three steps must stay in this order,
    ''' because the later two index columns and the header row that only exist once GridSettings has
    ''' set the counts.
    ''' </summary>
    Public Sub New()
        ' GridSettings must run first. It sets Cols.Count to 52 and Rows.Count to 65.
        ' InitializeColumns then indexes Cols(0) to Cols(51), and SetHeaderLanguage writes into
        ' row 0. Calling either before this line would address columns that do not exist yet.
        Me.GridSettings()
        Me.InitializeColumns()
        ' Headers are chosen only here. SetHeaderLanguage is private and called from nowhere else
        ' in this class, so changing UILanguage later does not relabel a grid that already exists.
        Me.SetHeaderLanguage()
    End Sub


    'lets you change the volume with the mouse wheel
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)

        ' This flag is never changed, so it is always True. It serves as the match value for the
        ' "Alt held" case of the Select below. If it were False, both cases would test for False,
        ' and wheel events with Alt held would do nothing at all.
        Dim FineVolumeAdjust As Boolean = True
        Dim VolumeAdjustment As Single = 1
        Dim TimerAdjustment As Integer = 1

        'Evaluate if Alt is pressed
        Select Case My.Computer.Keyboard.AltKeyDown

            'do the standard action if Alt is not pressed
            Case False
                ' Only this branch passes the event on to the base grid, so the grid scrolls only
                ' when Alt is up. With Alt held the wheel never scrolls, even over columns that
                ' have no case below; those events are simply dropped.
                MyBase.OnMouseWheel(e)

            'do the custom action if Alt is pressed
            Case FineVolumeAdjust

                'evaluate over which column the mouse is located
                Select Case Me.MouseCol

                    '############## Volume #################
                    Case MyBase.Cols("Volume").Index
                        ' MouseRow is 0 over the header row and negative when the pointer is not
                        ' over a row, so this guard keeps both cases away from the audio call.
                        ' Rows 1 to 64 are the channel rows.
                        If Me.MouseRow > 0 Then

                            'change the volume of the channe the mouse is located on
                            If My.Computer.Keyboard.ShiftKeyDown Then
                                ' Shift makes the step a tenth of the plain step: 0.1 instead of 1
                                ' per wheel event.
                                VolumeAdjustment = 0.1
                            Else
                                ' VolumeAdjustment is already 1 from its declaration. This branch
                                ' only states the plain step explicitly next to the fine one.
                                VolumeAdjustment = 1
                            End If

                            ' Each event moves the value by exactly one step, whatever the size of
                            ' Delta. An event carrying 240 still counts as a single step. Deltas
                            ' of -1, 0 and 1 change nothing, yet the copy call below still runs.
                            If e.Delta > 1 Then
                                ' The row index is passed as the channel number. CShort cannot
                                ' overflow, because Rows.Count limits the grid to 64 channel rows
                                ' plus the header.
                                Audio.Inc_Dec_Volume(CShort(Me.MouseRow), True, VolumeAdjustment)
                            ElseIf e.Delta < -1 Then
                                ' Direction is carried by the Boolean and size by
                                ' VolumeAdjustment. The sign of Delta itself never reaches the
                                ' call.
                                Audio.Inc_Dec_Volume(CShort(Me.MouseRow), False, VolumeAdjustment)
                            End If

                            'Copy to all channels that are currently selected
                            CopySettingToRange("Volume", SelectedChannel, EditSelectionStart, EditSelectionEnd)

                        End If

                        '############## Time Start #################
                    Case MyBase.Cols("MTC Start").Index

                        ' TimerAdjustment starts at one unit per wheel event. The modifier checks
                        ' below only ever replace it with a larger multiple of MTCFrameRate.
                        TimerAdjustment = 1

                        'change the Timer, depending on the modifier key
                        If My.Computer.Keyboard.ShiftKeyDown Then TimerAdjustment = MTCFrameRate
                        ' Overrides the Shift value from the line above when Ctrl is down. With
                        ' both keys down, the next line overrides it again.
                        If My.Computer.Keyboard.CtrlKeyDown Then TimerAdjustment = MTCFrameRate * 60
                        ' Worked example, assuming MTCFrameRate is 25: plain wheel steps 1, Shift
                        ' steps 25, Ctrl steps 1500, and Ctrl with Shift steps 90000. The three
                        ' checks run in order and each later match overrides the earlier one. If
                        ' the combined check moved above the single-key checks, Ctrl alone would
                        ' overwrite it. And evaluates both sides here, which is harmless because
                        ' both sides are plain key-state reads.
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.ShiftKeyDown Then TimerAdjustment = MTCFrameRate * 60 * 60

                        'Change the timer with the mouse wheel
                        If Me.MouseRow > 0 AndAlso e.Delta > 1 Then
                            ' The row under the pointer is passed as the channel number. The step
                            ' size comes from the modifier ladder above, and the direction from
                            ' the sign of Delta.
                            Midi.Inc_Dec_MTC_Start(CShort(Me.MouseRow), True, TimerAdjustment)
                        ElseIf Me.MouseRow > 0 AndAlso e.Delta < -1 Then
                            Midi.Inc_Dec_MTC_Start(CShort(Me.MouseRow), False, TimerAdjustment)
                        End If

                        'Copy to all channels that are currently selected
                        CopySettingToRange("MTC Start", SelectedChannel, EditSelectionStart, EditSelectionEnd)

                        '############## Time End #################
                    Case MyBase.Cols("MTC Stop").Index

                        ' Same modifier ladder as the MTC Start case. Keep the two cases identical
                        ' when changing either one, or Start and Stop will step by different
                        ' amounts.
                        TimerAdjustment = 1

                        'change the Timer, depending on the modifier key
                        If My.Computer.Keyboard.ShiftKeyDown Then TimerAdjustment = MTCFrameRate
                        ' Overrides the Shift value when Ctrl is down, exactly as in the MTC Start
                        ' case.
                        If My.Computer.Keyboard.CtrlKeyDown Then TimerAdjustment = MTCFrameRate * 60
                        ' Same worked numbers as for MTC Start. With MTCFrameRate at 25, Ctrl with
                        ' Shift steps 90000 per wheel event.
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.ShiftKeyDown Then TimerAdjustment = MTCFrameRate * 60 * 60

                        'Change the timer with the mouse wheel
                        If Me.MouseRow > 0 AndAlso e.Delta > 1 Then
                            ' Only the direction depends on Delta. An event carrying several
                            ' notches still moves by a single TimerAdjustment.
                            Midi.Inc_Dec_MTC_Stop(CShort(Me.MouseRow), True, TimerAdjustment)
                        ElseIf Me.MouseRow > 0 AndAlso e.Delta < -1 Then
                            Midi.Inc_Dec_MTC_Stop(CShort(Me.MouseRow), False, TimerAdjustment)
                        End If

                        'Copy to all channels that are currently selected
                        CopySettingToRange("MTC Stop", SelectedChannel, EditSelectionStart, EditSelectionEnd)

                        '############## Pan #################
                    Case MyBase.Cols("Pan").Index
                        ' Same header and outside-row guard as the volume case.
                        If Me.MouseRow > 0 Then

                            'change the pan of the channel the mouse is located on (the minimal change is 1% per mouse click)
                            If e.Delta > 1 Then
                                ' Shift is not read in this case, so every event moves pan by the
                                ' same fixed step of 1, whatever other modifier keys are held.
                                Audio.Inc_Dec_Pan(CShort(Me.MouseRow), True, 1)
                            ElseIf e.Delta < -1 Then
                                Audio.Inc_Dec_Pan(CShort(Me.MouseRow), False, 1)
                            End If

                            'Copy to all channels that are currently selected
                            CopySettingToRange("Pan", SelectedChannel, EditSelectionStart, EditSelectionEnd)

                        End If

                        '############## Varispeed #################
                    Case MyBase.Cols("Varispeed").Index
                        If Me.MouseRow > 0 Then

                            'change the varispeed of the channel the mouse is located on
                            If e.Delta > 1 Then
                                ' No step size is passed for varispeed, so the size of each
                                ' increment is decided by Inc_Dec_Varispeed alone. Shift and Ctrl
                                ' have no effect here.
                                Audio.Inc_Dec_Varispeed(CShort(Me.MouseRow), True)
                            ElseIf e.Delta < -1 Then
                                Audio.Inc_Dec_Varispeed(CShort(Me.MouseRow), False)
                            End If

                            'Copy to all channels that are currently selected
                            CopySettingToRange("Varispeed", SelectedChannel, EditSelectionStart, EditSelectionEnd)

                        End If

                End Select
        End Select

    End Sub


    ''' <summary>
    ''' Grid-wide behaviour, applied before any column is configured. Per-column settings in
    ''' InitializeColumns override editing, dragging and resizing for individual columns.
    ''' </summary>
    Private Sub GridSettings()
        Me.AllowAddNew = False
        Me.AllowDelete = False
        ' Users may reorder columns by dragging, so a column's position is not stable at run time.
        ' Code that finds a column must look it up by Name, as OnMouseWheel does, never by a fixed
        ' index.
        Me.AllowDragging = AllowDraggingEnum.Columns
        Me.AllowEditing = True
        Me.AllowFiltering = False
        Me.AllowFreezing = AllowFreezingEnum.None
        Me.AllowMerging = AllowMergingEnum.None
        Me.AllowMergingFixed = AllowMergingEnum.None
        Me.AllowResizing = AllowResizingEnum.Columns
        Me.AllowSorting = AllowSortingEnum.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        Me.AutoClipboard = False
        ' Columns are defined by hand in InitializeColumns. Keeping this False stops a bound data
        ' source from generating its own columns in their place.
        Me.AutoGenerateColumns = False
        ' Column widths stay as set in InitializeColumns rather than being fitted to loaded data.
        Me.AutoResize = False
        Me.AutoSearch = AutoSearchEnum.None
        Me.BackColor = GridDefaultBackColor
        Me.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.CausesValidation = True
        ' Must equal the number of columns configured in InitializeColumns and labelled in
        ' SetHeaderLanguage, indexes 0 to 51. Adding a column means changing all three places.
        Me.Cols.Count = 52
        ' One header row plus 64 channel rows. The row index is used as the channel number in the
        ' Audio and Midi calls. Add, delete and sorting are switched off above, so row positions
        ' keep matching channels.
        Me.Rows.Count = 65
        ' Column 0 is the only fixed column and holds the channel numbers.
        Me.Cols.Fixed = 1
        ' Row 0 becomes the fixed header row whose cells SetHeaderLanguage fills. It is also the
        ' row that the MouseRow > 0 guards exclude.
        Me.Rows.Fixed = 1
        ' In owner-draw mode the grid raises OwnerDrawCell for its cells, so any custom painting
        ' relies on handlers of that event.
        Me.DrawMode = DrawModeEnum.OwnerDraw
        ' This assignment replaces the whole flag set, so every other edit flag ends up off.
        Me.EditOptions = EditFlags.AllowDelete
        ' Set after Anchor. In Windows Forms, Dock and Anchor exclude each other and the one set
        ' last applies, so the grid fills its parent.
        Me.Dock = DockStyle.Fill
        Me.Enabled = True
        Me.FocusRect = FocusRectEnum.None
        Me.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        Me.ForeColor = Color.Black
        ' Keeps the selected row highlighted even while the grid does not have focus.
        Me.HighLight = HighLightEnum.Always
        ' Enter and Tab do not move the cursor to another cell in this grid.
        Me.KeyActionEnter = KeyActionEnum.None
        Me.KeyActionTab = KeyActionEnum.None
        ' A click selects an entire row, which is one whole channel.
        Me.SelectionMode = SelectionModeEnum.Row
        Me.ShowButtons = ShowButtonsEnum.Always
        Me.ShowThemedHeaders = ShowThemedHeadersEnum.Columns
        Me.ScrollOptions = ScrollFlags.None
        ' Text is drawn with GDI+ through Graphics rather than with TextRenderer, which can change
        ' measured text widths.
        Me.UseCompatibleTextRendering = True
        Me.UseWaitCursor = False
        Me.VisualStyle = VisualStyle.Custom
    End Sub


    Private Sub EditBuiltInStyles()
    End Sub


    ''' <summary>
    ''' Each column's Name is the key used by Cols("...") lookups, such as those in OnMouseWheel.
    ''' Renaming a column breaks every such lookup. Header text is set separately in
    ''' SetHeaderLanguage and can change freely. The index order here fixes only the initial
    ''' left-to-right order.
    ''' </summary>
    Private Sub InitializeColumns()

        '####################################################
        '## Channelnumber Column #######################
        '####################################################
        With MyBase.Cols(0)
            .DataType = GetType(String)                         'Which DataType
            .Name = "Channelnumber"                             'Name of the column
            .Width = 40                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            ' The only column with dragging switched off, so the channel numbers stay at the left
            ' edge while the other columns can be reordered.
            .AllowDragging = False                              'Allow Dragging of the column
            .AllowEditing = False                               'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With

        '####################################################
        '## Keyboard shortcut #######################
        '####################################################
        With MyBase.Cols(1)
            .DataType = GetType(String)                         'Which DataType
            .Name = "Key"                                       'Name of the column
            .Width = 60                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = False                               'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With

        '########################################################
        '## Column that holds the textual information #################
        '########################################################
        With MyBase.Cols(2)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Info"                                  'Name of the column
            .Width = 130                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False    'Allow sorting of the column
            .Style.WordWrap = True      'Word Wrap
        End With


        '########################################################
        '## Progress Bar Column  ##############################
        '########################################################
        With MyBase.Cols(3)
            ' An Object DataType lets cells hold non-string values without the grid converting
            ' them to text.
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "Progress"                              'Name of the column
            .Width = 100                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                          'Allow sorting of the column
        End With


        '########################################################
        '## Level Column  ##############################
        '########################################################
        With MyBase.Cols(4)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Level"                                 'Name of the column
            .Width = 100                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                          'Allow sorting of the column
        End With


        '########################################################
        '## _Play Column  #########################################
        '########################################################
        With MyBase.Cols(5)
            ' The transport columns from _Play to _Next, and Cue, are not editable. ImageAlign
            ' only takes effect for cells that carry an image.
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Play"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## _Pause Column  #########################################
        '########################################################
        With MyBase.Cols(6)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Pause"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## _Stop Column  #########################################
        '########################################################
        With MyBase.Cols(7)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Stop"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## _Rewind Column  #########################################
        '########################################################
        With MyBase.Cols(8)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Rewind"                               'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## _Forward Column  #########################################
        '########################################################
        With MyBase.Cols(9)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Forward"                               'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## _Previous Column  #######################################
        '########################################################
        With MyBase.Cols(10)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Previous"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## _Next Column  #########################################
        '########################################################
        With MyBase.Cols(11)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "_Next"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With



        '########################################################
        '## Cue Column  #########################################
        '########################################################
        With MyBase.Cols(12)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "Cue"                                 'Name of the column
            .Width = 40                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False    'Allow sorting of the column
        End With

        '########################################################
        '## Sound Column  #########################################
        '########################################################
        With MyBase.Cols(13)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Sound"                                 'Name of the column
            ' A column wider than most, with ellipsis trimming below. AutoResize is off, so long
            ' names are cut rather than widening the column.
            .Width = 150                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.LeftCenter           'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False   'Allow sorting of the column
            ' Trimming and word wrap apply only within the current row height, so wrapped text
            ' shows only as far as that height allows.
            .Style.Trimming = StringTrimming.EllipsisCharacter  'Turn on trimming and place an ellipsis character where needed.
            .Style.WordWrap = True      'Word Wrap
        End With

        '########################################################
        '## Soundlist Column  #########################################
        '########################################################
        With MyBase.Cols(14)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "Soundlist"                                 'Name of the column
            .Width = 250                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## File Column  ###########################################
        '########################################################
        With MyBase.Cols(15)
            .DataType = GetType(System.Object)              'Which DataType
            .Name = "File"                                  'Name of the column
            .Width = 45                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Time Column  ###########################################
        '########################################################
        With MyBase.Cols(16)
            ' Time, Countdown and Length are String and not editable. Their text is only ever set
            ' by code.
            .DataType = GetType(String)                     'Which DataType
            .Name = "Time"                                  'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## Countdown Column  ###########################################
        '########################################################
        With MyBase.Cols(17)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Countdown"                             'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter          'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Length Column  ###########################################
        '########################################################
        With MyBase.Cols(18)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Length"                                  'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## Restart Column  #####################################
        '########################################################
        With MyBase.Cols(19)
            ' A Boolean DataType makes the grid draw a check box, and AllowEditing True lets a
            ' click toggle it. The same pairing is used for Loop, Pause, Hold, Jump, Auto, Range,
            ' Fades, Midi, GPIO and MTC.
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "Restart"                                   'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With


        '########################################################
        '## Loop Column  ######################################
        '########################################################
        With MyBase.Cols(20)
            .DataType = GetType(Boolean)                    'Which DataType
            .Name = "Loop"                                  'Name of the column
            .Width = 45                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                          'Allow sorting of the column
        End With

        '########################################################
        '## Pause Column  ####################################
        '########################################################
        With MyBase.Cols(21)
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "Pause"                                     'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With


        '########################################################
        '## Hold Column  ######################################
        '########################################################
        With MyBase.Cols(22)
            .DataType = GetType(Boolean)                    'Which DataType
            .Name = "Hold"                                  'Name of the column
            .Width = 45                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                          'Allow sorting of the column
        End With


        '########################################################
        '## Jump Column  ######################################
        '########################################################
        With MyBase.Cols(23)
            .DataType = GetType(Boolean)                    'Which DataType
            .Name = "Jump"                                  'Name of the column
            .Width = 45                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Auto Column  ######################################
        '########################################################
        With MyBase.Cols(24)
            .DataType = GetType(Boolean)                    'Which DataType
            .Name = "Auto"                                  'Name of the column
            .Width = 45                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter       'Image Alignment
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Range Start Column  ###########################################
        '########################################################
        With MyBase.Cols(25)
            ' Range Start and Range End are read-only text. Only the Boolean column named "Range"
            ' is user-editable in this group.
            .DataType = GetType(String)                     'Which DataType
            .Name = "Range Start"                           'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Range End Column  ###########################################
        '########################################################
        With MyBase.Cols(26)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Range End"                             'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With


        '########################################################
        '## Play Section Column  ###################################
        '########################################################
        With MyBase.Cols(27)
            .DataType = GetType(Boolean)                        'Which DataType
            ' The Name is "Range", even though the section heading above says Play Section.
            ' Lookups must use "Range".
            .Name = "Range"                                     'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With

        '########################################################
        '## Fade In Column  ######################################
        '########################################################
        With MyBase.Cols(28)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Fade In"                                 'Name of the column
            .Width = 60                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' A ComboList that does not begin with "|" gives a drop-down list rather than an
            ' editable box, so only these entries can be chosen. DataType is String, so a choice
            ' is stored as text such as "0.25", and "-" is stored literally.
            .ComboList = "-|0.05|0.1|0.25|0.5|0.75|1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30"  'Choices to turn into combo box
        End With

        '########################################################
        '## Fade In Curve Column  ###########################################
        '########################################################
        With MyBase.Cols(29)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Fade In Curve"                         'Name of the column
            .Width = 60                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Stored as the exact strings listed here. Any code reading this cell must use these
            ' spellings, and the list must stay identical to the Fade Out Curve list.
            .ComboList = "Slow|Linear|Fast|Smooth"          'Choices to turn into combo box
        End With

        '########################################################
        '## Fade Out Column  ######################################
        '########################################################
        With MyBase.Cols(30)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Fade Out"                                 'Name of the column
            .Width = 60                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Must stay identical to the Fade In list if both fades are meant to offer the same
            ' choices.
            .ComboList = "-|0.05|0.1|0.25|0.5|0.75|1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30"  'Choices to turn into combo box
        End With

        '########################################################
        '## Fade Out Curve Column  ###########################################
        '########################################################
        With MyBase.Cols(31)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Fade Out Curve"                         'Name of the column
            .Width = 60                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Must match the Fade In Curve list word for word.
            .ComboList = "Slow|Linear|Fast|Smooth"          'Choices to turn into combo box
        End With


        '########################################################
        '## Fades Column  ##########################################
        '########################################################
        With MyBase.Cols(32)
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "Fades"                                     'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                          'Allow sorting of the column
        End With

        '########################################################
        '## Output Channel Column  ###########################################
        '########################################################
        With MyBase.Cols(33)
            .DataType = GetType(String)                     'Which DataType
            ' Editable with no ComboList, so any text can be typed. Ellipsis and word wrap only
            ' shorten how that text is displayed.
            .Name = "Output"                                 'Name of the column
            .Width = 150                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            .Style.Trimming = StringTrimming.EllipsisCharacter  'Turn on trimming and place an ellipsis character where needed.
            .Style.WordWrap = True      'Word Wrap
        End With

        '########################################################
        '## Surround Channel Column  ###########################################
        '########################################################
        With MyBase.Cols(34)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Surround"                              'Name of the column
            .Width = 150                                    'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Twelve fixed choices stored as the exact display strings. The Name is "Surround"
            ' while the header reads "Surround LS".
            .ComboList = "Front (Stereo)|Rear (Stereo)|Center/LFE (Stereo)|Rear Center (Stereo)|Front-Left (Mono)|Front-Right (Mono)|Rear-Left (Mono)|Rear-Right (Mono)|Center (Mono)|LFE/SUB (Mono)|Rear Center-Left (Mono)|Rear Center-Right (Mono)"
        End With

        '########################################################
        '## Volume Column  ###########################################
        '########################################################
        With MyBase.Cols(35)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Volume"                                    'Name of the column
            .Width = 50                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            ' Volume cannot be typed in. In this class it changes only through Alt with the mouse
            ' wheel.
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Pan Column  ############################################
        '########################################################
        With MyBase.Cols(36)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Pan"                                 'Name of the column
            .Width = 50                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            ' Pan is read-only to the editor, like Volume, and changes here only through Alt with
            ' the wheel.
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Varispeed Column  ############################################
        '########################################################
        With MyBase.Cols(37)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Varispeed"                               'Name of the column
            .Width = 50                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            ' Varispeed is read-only to the editor. The Name is "Varispeed" while the header reads
            ' "Vari", and OnMouseWheel looks it up by the Name.
            .AllowEditing = False                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## Play Group Column  ###########################################
        '########################################################
        With MyBase.Cols(38)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Play Group"                            'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Groups 1 to 32 plus "-", stored as text. Stop Group offers the identical list.
            .ComboList = "-|1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31|32"  'Choices to turn into combo box
        End With

        '########################################################
        '## Stop Group Column  ###########################################
        '########################################################
        With MyBase.Cols(39)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Stop Group"                            'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            .ComboList = "-|1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16|17|18|19|20|21|22|23|24|25|26|27|28|29|30|31|32"  'Choices to turn into combo box
        End With

        '########################################################
        '## Midi In Column  ###########################################
        '########################################################
        With MyBase.Cols(40)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Midi In"                               'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Twelve note names with no octave, plus "-". The cell stores only the letter name as
            ' text. Midi Out uses the same list.
            .ComboList = "-|C|C#|D|D#|E|F|F#|G|G#|A|A#|B" 'Choices to turn into combo box
        End With

        '########################################################
        '## Midi In Channel Column  ###########################################
        '########################################################
        With MyBase.Cols(41)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Midi In Channel"                       'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Channels 1 to 16, the MIDI channel range. There is no "-" entry, so this list offers
            ' no way to clear the value.
            .ComboList = "1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16"  'Choices to turn into combo box
        End With

        '########################################################
        '## Midi Out Column  ###########################################
        '########################################################
        With MyBase.Cols(42)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Midi Out"                              'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            .ComboList = "-|C|C#|D|D#|E|F|F#|G|G#|A|A#|B" 'Choices to turn into combo box
        End With

        '########################################################
        '## Midi Out Channel Column  ###########################################
        '########################################################
        With MyBase.Cols(43)
            .DataType = GetType(String)                     'Which DataType
            .Name = "Midi Out Channel"                      'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Same 1 to 16 list as Midi In Channel.
            .ComboList = "1|2|3|4|5|6|7|8|9|10|11|12|13|14|15|16"  'Choices to turn into combo box
        End With

        '########################################################
        '## Midi Column  ###########################################
        '########################################################
        With MyBase.Cols(44)
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "Midi"                                      'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With


        '########################################################
        '## GPIO In Column  ###########################################
        '########################################################
        With MyBase.Cols(45)
            ' A String column that cannot be edited, so its value is set only by code.
            .DataType = GetType(String)                     'Which DataType
            .Name = "GPIO In"                               'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing    Needs to be FALSE for the checkbox to work
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## GPIO Out Column  ###########################################
        '########################################################
        With MyBase.Cols(46)
            .DataType = GetType(String)                     'Which DataType
            .Name = "GPIO Out"                              'Name of the column
            .Width = 70                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing    Needs to be FALSE for the checkbox to work
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
        End With

        '########################################################
        '## GPIO Column  ###########################################
        '########################################################
        With MyBase.Cols(47)
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "GPIO"                                      'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With

        '########################################################
        '## MTC Start Column  ###########################################
        '########################################################
        With MyBase.Cols(48)
            .DataType = GetType(String)                     'Which DataType
            .Name = "MTC Start"                             'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            ' Editable by typing through the mask below, and also steppable with Alt and the wheel
            ' in OnMouseWheel.
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' In a C1FlexGrid mask, "0" requires a digit, so all eight digits must be entered. The
            ' four two-digit fields line up with the wheel steps of one unit, MTCFrameRate, times
            ' 60 and times 3600, if MTCFrameRate counts frames per second. The cell still holds a
            ' String.
            .EditMask = "00:00:00:00"                       'Define the EditMask, so only numbers can be entered
        End With

        '########################################################
        '## MTC Stop Column  ###########################################
        '########################################################
        With MyBase.Cols(49)
            .DataType = GetType(String)                     'Which DataType
            .Name = "MTC Stop"                              'Name of the column
            .Width = 80                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = True                            'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False                           'Allow sorting of the column
            ' Same mask and editing rules as MTC Start.
            .EditMask = "00:00:00:00"                       'Define the EditMask, so only numbers can be entered
        End With

        '########################################################
        '## MTC Column  ###########################################
        '########################################################
        With MyBase.Cols(50)
            .DataType = GetType(Boolean)                        'Which DataType
            .Name = "MTC"                                       'Name of the column
            .Width = 45                                         'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter        'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter             'Alignment of the text
            .ImageAlign = ImageAlignEnum.CenterCenter           'Image Alignment
            .AllowDragging = True                               'Allow Dragging of the column
            .AllowEditing = True                                'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                               'Allow Merging of cells
            .AllowResizing = True                               'Allow resizing of the column
            .AllowSorting = False                               'Allow sorting of the column
        End With

        '########################################################
        '## Preview Column  ###########################################
        '########################################################
        With MyBase.Cols(51)
            ' Not editable. Its text is set only by code.
            .DataType = GetType(String)                     'Which DataType
            .Name = "Preview"                               'Name of the column
            .Width = 55                                     'Column Width
            .TextAlignFixed = TextAlignEnum.CenterCenter    'Alignment of the caption text
            .TextAlign = TextAlignEnum.CenterCenter         'Alignment of the text
            .AllowDragging = True                           'Allow Dragging of the column
            .AllowEditing = False                           'Allow editing
            .AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.Default
            .AllowMerging = False                           'Allow Merging of cells
            .AllowResizing = True                           'Allow resizing of the column
            .AllowSorting = False    'Allow sorting of the column
        End With
    End Sub


    Private Sub SetHeaderLanguage()

        ' Only the exact value "english" selects English headings, and every other value gives the
        ' German set. Headings are written by position index. That is valid here because this runs
        ' from the constructor, before the user can drag any column.
        If UILanguage = "english" Then

            'set the column headings according to the language
            MyBase.Cols(0)(0) = "#"
            MyBase.Cols(1)(0) = "Key"
            MyBase.Cols(2)(0) = "Info"
            MyBase.Cols(3)(0) = "Progress"
            MyBase.Cols(4)(0) = "Level"
            MyBase.Cols(5)(0) = "Play"
            MyBase.Cols(6)(0) = "Pause"
            MyBase.Cols(7)(0) = "Stop"
            MyBase.Cols(8)(0) = "Rew."
            MyBase.Cols(9)(0) = "Fwd."
            MyBase.Cols(10)(0) = "Prev."
            MyBase.Cols(11)(0) = "Next"
            MyBase.Cols(12)(0) = "Cue"
            MyBase.Cols(13)(0) = "Sound"
            MyBase.Cols(14)(0) = "Soundlist"
            MyBase.Cols(15)(0) = "File"
            MyBase.Cols(16)(0) = "Time"
            MyBase.Cols(17)(0) = "Countdown"
            MyBase.Cols(18)(0) = "Length"
            MyBase.Cols(19)(0) = "Restart"
            MyBase.Cols(20)(0) = "Loop"
            MyBase.Cols(21)(0) = "Pause"
            MyBase.Cols(22)(0) = "Hold"
            MyBase.Cols(23)(0) = "Jump"
            MyBase.Cols(24)(0) = "Auto"
            MyBase.Cols(25)(0) = "Range Start"
            MyBase.Cols(26)(0) = "Range End"
            MyBase.Cols(27)(0) = "Range"
            MyBase.Cols(28)(0) = "Fade In"
            MyBase.Cols(29)(0) = "F.I. Curve"
            MyBase.Cols(30)(0) = "Fade Out"
            MyBase.Cols(31)(0) = "F.O. Curve"
            MyBase.Cols(32)(0) = "Fades"
            MyBase.Cols(33)(0) = "Output Channel"
            ' Same heading in both languages. It is display text only; lookups use the Name
            ' "Surround".
            MyBase.Cols(34)(0) = "Surround LS"
            MyBase.Cols(35)(0) = "Volume"
            MyBase.Cols(36)(0) = "Pan"
            ' The heading "Vari" differs from the column Name "Varispeed". Lookups must keep using
            ' the Name.
            MyBase.Cols(37)(0) = "Vari"
            MyBase.Cols(38)(0) = "Play Group"
            MyBase.Cols(39)(0) = "Stop Group"
            MyBase.Cols(40)(0) = "MIDI In"
            MyBase.Cols(41)(0) = "M.I. Chan."
            MyBase.Cols(42)(0) = "MIDI Out"
            MyBase.Cols(43)(0) = "M.O. Chan."
            MyBase.Cols(44)(0) = "MIDI"
            MyBase.Cols(45)(0) = "GPI/O In"
            MyBase.Cols(46)(0) = "GPI/O Out"
            MyBase.Cols(47)(0) = "GPI/O"
            MyBase.Cols(48)(0) = "MTC Start"
            MyBase.Cols(49)(0) = "MTC Stop"
            MyBase.Cols(50)(0) = "MTC"
            MyBase.Cols(51)(0) = "Preview"

        Else

            'set the column headings according to the language
            MyBase.Cols(0)(0) = "#"
            MyBase.Cols(1)(0) = "Taste"
            MyBase.Cols(2)(0) = "Info"
            ' The German heading for the column named "Progress". Only the heading text differs
            ' between languages; the Name stays the same.
            MyBase.Cols(3)(0) = "Position"
            MyBase.Cols(4)(0) = "Pegelanzeige"
            MyBase.Cols(5)(0) = "Play"
            MyBase.Cols(6)(0) = "Pause"
            MyBase.Cols(7)(0) = "Stop"
            MyBase.Cols(8)(0) = "Rew."
            MyBase.Cols(9)(0) = "Fwd."
            MyBase.Cols(10)(0) = "Prev."
            MyBase.Cols(11)(0) = "Next"
            MyBase.Cols(12)(0) = "Cue"
            MyBase.Cols(13)(0) = "Sound"
            MyBase.Cols(14)(0) = "Soundliste"
            MyBase.Cols(15)(0) = "Datei"
            MyBase.Cols(16)(0) = "Zeit"
            MyBase.Cols(17)(0) = "Countdown"
            MyBase.Cols(18)(0) = "Länge"
            MyBase.Cols(19)(0) = "Restart"
            MyBase.Cols(20)(0) = "Loop"
            MyBase.Cols(21)(0) = "Pause"
            MyBase.Cols(22)(0) = "Hold"
            MyBase.Cols(23)(0) = "Jump"
            MyBase.Cols(24)(0) = "Auto"
            MyBase.Cols(25)(0) = "Bereich Start"
            MyBase.Cols(26)(0) = "Bereich Ende"
            MyBase.Cols(27)(0) = "Bereich"
            MyBase.Cols(28)(0) = "Fade In"
            MyBase.Cols(29)(0) = "F.I. Kurve"
            MyBase.Cols(30)(0) = "Fade Out"
            MyBase.Cols(31)(0) = "F.O. Kurve"
            MyBase.Cols(32)(0) = "Fades"
            MyBase.Cols(33)(0) = "Ausgangskanal"
            MyBase.Cols(34)(0) = "Surround LS"
            MyBase.Cols(35)(0) = "Volume"
            MyBase.Cols(36)(0) = "Pan"
            MyBase.Cols(37)(0) = "Vari"
            MyBase.Cols(38)(0) = "Play Grp."
            MyBase.Cols(39)(0) = "Stop Grp."
            MyBase.Cols(40)(0) = "MIDI In"
            MyBase.Cols(41)(0) = "M.I. Kanal"
            MyBase.Cols(42)(0) = "MIDI Out"
            MyBase.Cols(43)(0) = "M.O. Kanal"
            MyBase.Cols(44)(0) = "MIDI"
            MyBase.Cols(45)(0) = "GPI/O In"
            MyBase.Cols(46)(0) = "GPI/O Out"
            MyBase.Cols(47)(0) = "GPI/O"
            MyBase.Cols(48)(0) = "MTC Start"
            MyBase.Cols(49)(0) = "MTC Stop"
            MyBase.Cols(50)(0) = "MTC"
            ' The German heading for the column named "Preview".
            MyBase.Cols(51)(0) = "Vorhören"
        End If

    End Sub

End Class
