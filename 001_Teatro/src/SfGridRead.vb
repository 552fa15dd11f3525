' Connects the main channel grid's mouse, keyboard, drawing and Syncfusion cell events to
' per-channel actions, where each grid row is one channel and each cell's Tag names the setting it
' holds. Mouse and activation handlers dispatch by cell type and Tag to the evaluate routines.
' These write the value through the channel setters or Preset_TempBuffer and then spread it with
' Copy_Setting_To_Range over SfGrid_EditSelectionStart to SfGrid_EditSelectionEnd. Dropdown
' editing runs in a fixed order: CurrentCellActivating saves the cell text and attaches the choice
' list, CurrentCellShowingDropDown hooks owner drawing, and CurrentCellCloseDropDown commits or
' restores the value and unhooks the drawing handler. The module also paints the VU level bars,
' pushbutton faces and hosted per-channel sound lists, and prints the grid as a tracksheet.
Imports PIEHid32Net
Imports System.IO
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.GridHelperClasses
Module SfGridRead

#Region "Windows forms events"


    ''' <summary>
    ''' Index of the dropdown entry last painted as highlighted by ListBoxPart_DrawItem, or -1 when
    ''' none is. CurrentCellShowingDropDown resets it each time a list opens, so a highlight from an
    ''' earlier dropdown is never repainted into a new one.
    ''' </summary>
    Private SfGrid_SavedComboIndex As Integer = -1
    ''' <summary>
    ''' Text of the cell being activated, captured in SfGrid_CurrentCellActivating before any edit.
    ''' SfGrid_CurrentCellCloseDropDown writes it back when a dropdown closes without a choice, so
    ''' cancelling leaves the cell as it was.
    ''' </summary>
    Private SfGrid_Original_Cell_Text As String = ""


    ''' <summary>
    ''' Turns the pixel position into a grid cell, then handles left and right buttons separately.
    ''' For the left button it first runs the cell's own action by cell type, and only then updates
    ''' selection or range marking. For the right button it picks which context menu the grid shows.
    ''' </summary>
    Sub SfGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim clickposition As New Point(e.X, e.Y)
        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0
        ' PointToRowCol fills rowindex and colindex by reference. Row 0 is the header row and
        ' column 0 the row header column, and later checks rely on these two numbers.
        MainForm.SfGrid.PointToRowCol(clickposition, rowindex, colindex)

        '####################################################################
        '### Activate Pushbuttons in SfGrid
        '####################################################################

        If e.Button = MouseButtons.Left And rowindex > 0 Then
            ' Only body rows reach this point, since row 0 is excluded above. Pushbuttons act on
            ' press here, and their release is handled in SfGrid_MouseUp.
            Select Case MainForm.SfGrid(rowindex, colindex).CellType
                Case GridCellTypeName.PushButton
                    SfGrid_PushButtons_Evaluate(rowindex, colindex, True)
                Case GridCellTypeName.Static
                    ' Static cells are not editable (activation is cancelled for them), so their
                    ' Tag decides the click action. Checkbox-style tags toggle a flag, and value
                    ' tags open a separate editor window.
                    Select Case MainForm.SfGrid(rowindex, colindex).Tag.ToString
                        Case "Restart", "Loop", "Pause", "Hold", "Jump", "Auto", "Range", "Fades", "MIDI", "GPIO", "MTC"
                            SfGrid_Checkboxes_Evaluate(rowindex, colindex)
                        Case "Time", "GPIO In", "GPIO Out", "Range Start", "Range End", "MTC Start", "MTC Stop"
                            SfGrid_Static_Textboxes_Delegate(MainForm.SfGrid(rowindex, colindex).Tag.ToString)
                    End Select
                Case GridCellTypeName.ProgressBar
                    ' The click position is passed on so the playback position can be set from how
                    ' far into the progress cell the click landed.
                    SfGrid_Progressbar_Evaluate(clickposition)
            End Select

            'Mark rows for copying or select them ###############################
            If My.Computer.Keyboard.CtrlKeyDown And colindex = 0 Then
                SfGrid_Mark_Grid_Range(SfGrid_SelectedRow, rowindex)

            Else
                ' A plain click in the row header drops any marked range before the selection
                ' moves.
                If SfGrid_RangeIsActive And colindex = 0 Then
                    SfGrid_Remove_Grid_Range_Mark()
                End If

                SfGrid_SelectedRow = rowindex

                ' SelectChannel runs only when the channel actually changes. Clicking the already
                ' selected row just redraws its mark.
                If SelectedChannel <> rowindex Then
                    SelectChannel(CShort(rowindex))
                Else
                    SfGrid_Mark_Channel(CShort(rowindex))
                End If

            End If


            '####################################################################
            '### Activate Rightclick Contextmenu in SfGrid for Column Options
            '####################################################################

        ElseIf e.Button = MouseButtons.Right Then
            ' Header right-click: text-valued columns get the column style menu with font change
            ' and style reset enabled. Button, checkbox and level columns get the same menu with
            ' both entries disabled. Every other header shows no menu.
            If rowindex = 0 Then

                Select Case colindex
                    Case SfG_Key, SfG_Status, SfG_Info, SfG_Progress, SfG_Sound, SfG_Soundlist, SfG_Time, SfG_Countdown, SfG_Length, SfG_RangeStart, SfG_RangeEnd, SfG_FadeIn, SfG_FadeInCurve, SfG_FadeOut, SfG_FadeOutCurve, SfG_Output,
                         SfG_Surround, SfG_Volume, SfG_Pan, SfG_Varispeed, SfG_PlayGroup, SfG_StopGroup, SfG_MidiIn, SfG_MidiInChannel, SfG_MidiOut, SfG_MidiOutChannel, SfG_GPIOIn, SfG_GPIOOut, SfG_MTCStart, SfG_MTCStop 'Activate contextmenu for text column header cells

                        MainForm.ctxChangeColumnFont.Enabled = True
                        MainForm.ctxResetColumnStyle.Enabled = True
                        MainForm.SfGrid.ContextMenuStrip = MainForm.ContextMenuColumnStyle

                        ' Remembers which column the menu was opened on, for the menu item
                        ' handlers to use.
                        SfGrid_SelectedColumn = colindex

                    Case SfG_Level, SfG_Playbutton, SfG_Pausebutton, SfG_Stopbutton, SfG_Rewindbutton, SfG_Forwardbutton, SfG_Previousbutton, SfG_Nextbutton, SfG_Previewbutton, SfG_Cuebutton, SfG_Filebutton, SfG_Restart, SfG_Loop, SfG_Pause, SfG_Hold, SfG_Jump, SfG_Auto, SfG_Range, SfG_Fades, SfG_Midi, SfG_GPIO, SfG_MTC 'Activate contextmenu for other totally disabled text column header cells
                        MainForm.ctxChangeColumnFont.Enabled = False
                        MainForm.ctxResetColumnStyle.Enabled = False
                        MainForm.SfGrid.ContextMenuStrip = MainForm.ContextMenuColumnStyle

                        SfGrid_SelectedColumn = colindex

                    Case Else
                        ' With ContextMenuStrip set to Nothing, right-clicking these headers opens
                        ' no menu at all.
                        MainForm.SfGrid.ContextMenuStrip = Nothing
                End Select

            ElseIf rowindex > 0 Then

                ' While a range is marked, right-clicking another row leaves the selection alone,
                ' so the channel menu acts on the marked range instead of moving the selection.
                If SelectedChannel <> rowindex Then
                    If Not SfGrid_RangeIsActive Then
                        SelectChannel(CShort(rowindex))
                    End If
                End If
                MainForm.SfGrid.ContextMenuStrip = MainForm.ContextMenuChannelGrid
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends the release (status False) to SfGrid_PushButtons_Evaluate, which lets held buttons
    ''' such as Play, Rewind and Forward end their action. The cell used is the one under the
    ''' pointer at release time.
    ''' </summary>
    Sub SfGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) 'Release the Pushbuttons in SfGrid

        Dim clickposition As New Point(e.X, e.Y)
        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0
        MainForm.SfGrid.PointToRowCol(clickposition, rowindex, colindex)

        If MainForm.SfGrid(rowindex, colindex).CellType = GridCellTypeName.PushButton Then
            SfGrid_PushButtons_Evaluate(rowindex, colindex, False)
        End If

    End Sub

    ''' <summary>
    ''' Ctrl plus wheel over a body cell changes that cell's value through
    ''' SfGrid_Mouse_Wheel_Evaluate. Without Ctrl the handler does nothing here.
    ''' </summary>
    Sub SfGrid_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform
        Dim clickposition As New Point(e.X, e.Y)
        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0

        MainForm.SfGrid.PointToRowCol(clickposition, rowindex, colindex)

        ' Header row and row header column carry no values, so wheel events over them are ignored.
        If rowindex < 1 Or colindex < 1 Then Exit Sub

        If My.Computer.Keyboard.CtrlKeyDown Then
            SfGrid_Mouse_Wheel_Evaluate(rowindex, colindex, e)
        End If

    End Sub

    ''' <summary>
    ''' Gives the grid keyboard focus as the pointer enters, but only while the main form is active.
    ''' Focus is left alone when the current cell is in the Info column.
    ''' </summary>
    Sub SfGrid_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)

        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform

        If Form.ActiveForm Is My.Forms.m_MainForm Then
            If currentcell.ColIndex = SfG_Info Then
                Exit Sub
            Else
                MainForm.SfGrid.Focus()
            End If
        End If

    End Sub


    Sub SfGrid_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim activeform As String

        ' Form.ActiveForm is Nothing when none of the application's forms is active, and reading
        ' Name then throws. The handler simply returns in that case.
        Try
            activeform = Form.ActiveForm.Name
        Catch ex As Exception
            Exit Sub
        End Try

        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform
        Dim hoverposition As New Point(e.X, e.Y)
        Dim rowindex As Integer
        Dim colindex As Integer
        MainForm.SfGrid.PointToRowCol(hoverposition, rowindex, colindex)

        ' With this option, moving the pointer exactly two columns left or right of the current
        ' cell, or onto the row header column, deactivates the current cell and closes an open
        ' dropdown. For example, with the current cell in column 8, hovering columns 6, 10 or 0
        ' closes it, while 7 and 9 do not. The Info column is exempt.
        If AdvancedSetting_CloseDropdowns Then
            If currentcell.ColIndex <> SfG_Info Then
                Select Case colindex
                    Case currentcell.ColIndex - 2
                        currentcell.Deactivate(True)
                    Case currentcell.ColIndex + 2
                        currentcell.Deactivate(True)
                    Case 0
                        currentcell.Deactivate(True)
                End Select
            End If
        End If

        'Show Soundlists while mouseover, close soundlists when mouse is moved out of cell
        If colindex = SfG_Soundlist And AdvancedSetting_ActivateSoundlists Then
            If activeform <> "MainForm" Then Exit Sub
            ' Deactivate then Activate runs on every mouse move over the soundlist column. This
            ' re-opens the soundlist cell under the pointer as it moves from row to row.
            currentcell.Deactivate(True)
            currentcell.Activate(rowindex, colindex)
        End If

        'Select and display Channel on Overview while hovering over  Soundlist
        If colindex = SfG_Soundlist And AdvancedSetting_SelectChannel Then
            ' Hover selection applies only while the main form is active, and only when the
            ' hovered row differs from the selected channel.
            If activeform <> "MainForm" Then Exit Sub
            If SelectedChannel <> rowindex Then
                SelectChannel(CShort(rowindex))
            End If
        End If

    End Sub


    Sub SfGrid_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform
        ' A double-click ends activation of the current cell, discarding the edit state.
        currentcell.Deactivate(True)
    End Sub


#End Region

#Region "Keyboard events"

    ''' <summary>
    ''' Up and Down move the selected channel by one row, and with Alt they jump along the chain
    ''' instead. Only the Alt variants mark the key handled. Left, Right, PageUp, PageDown and
    ''' Escape are suppressed, and End and Home are matched but do nothing.
    ''' </summary>
    Sub SfGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                If e.Alt Then
                    JumpToPrevious_Chain(SelectedChannel)
                    e.Handled = True
                Else
                    SelectChannel(CShort(SelectedChannel - 1))
                End If
            Case Keys.Down
                If e.Alt Then
                    JumpToNext_Chain(SelectedChannel)
                    e.Handled = True
                Else
                    SelectChannel(CShort(SelectedChannel + 1))
                End If
            Case Keys.Left, Keys.Right, Keys.PageDown, Keys.PageUp
                e.SuppressKeyPress = True
            Case Keys.Escape
                e.SuppressKeyPress = True
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

#End Region

#Region "Syncfusion SfGrid events"


    Sub SfGrid_CellClick(ByVal sender As Object, ByVal e As GridCellClickEventArgs)

    End Sub

    'Get the cells original content and put into SfGrid_Original_Cell_Text before archiving into memory, cancel activation if statics and headercells are activated 
    Sub SfGrid_CurrentCellActivating(ByVal sender As Object, ByVal e As GridCurrentCellActivatingEventArgs)


        ' Header cells keep their default activation and get no saved text.
        If e.RowIndex = 0 Or e.ColIndex = 0 Then Exit Sub 'Exit Sub if header cell is activated

        'Save the original content of the current cell before  activating
        SfGrid_Original_Cell_Text = MainForm.SfGrid(e.RowIndex, e.ColIndex).Text

        'Deactivate Static Cells and Header Cells
        Select Case MainForm.SfGrid(e.RowIndex, e.ColIndex).Tag.ToString
            ' Cancelling activation keeps these display and checkbox cells out of edit mode. Their
            ' clicks are handled in SfGrid_MouseDown instead.
            Case "Key", "Status", "Progress", "Level", "Time", "Countdown", "Length", "Range Start", "Range End", "GPIO In", "GPIO Out", "Restart", "Loop", "Pause", "Hold", "Jump", "Auto", "Range", "Fades", "MIDI", "GPIO", "MTC", "MTC Start", "MTC Stop"  'Deactivate again activated static cells
                e.Cancel = True

            Case "Info" 'Activate

            ' Volume, Pan and Vari text can't be typed in. These values change only with
            ' Ctrl+wheel through SfGrid_Mouse_Wheel_Evaluate.
            Case "Volume", "Pan", "Vari" 'Deactivate textcells that are in sliderpart
                e.Cancel = True

            Case "Sound" 'Activate Soundlist when clicked in most top part of Soundlist cell
                ' Fills this channel's sound list before the cell opens, so the dropdown shows the
                ' current sounds for that row.
                SfGrid_Fill_ChannelGrid_Soundlist(CShort(e.RowIndex))

            Case "Fade In", "Fade Out" 'Set and activate the fadetimes collection into comboboxes of all fade in/fade out cells
                ' The choice list is attached to the style of the cell being activated, just
                ' before its dropdown can open. The module-level style variable is overwritten on
                ' every activation. The same pattern repeats for each combo column below, each
                ' with its own shared collection.
                SfGridFadetimeStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridFadetimeStyle.ChoiceList = SfGridFadetimeCollection

            Case "Fade In Curve", "Fade Out Curve" 'Set and activate the fadecurve collection into comboboxes of all fade in curve/fade out curve cells
                SfGridFadecurveStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridFadecurveStyle.ChoiceList = SfGridFadecurveCollection

            Case "Output" 'Set and activate the output collection into comboboxes of all output cells
                SfGridOutputStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridOutputStyle.ChoiceList = SfGridOutputCollection

            Case "Surround" 'Set and activate the speaker collection into comboboxes of all surround cells
                SfGridSurroundStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridSurroundStyle.ChoiceList = SfGridSurroundCollection

            Case "Play Group", "Stop Group" 'Set and activate the group collection into comboboxes of all play/stopgroup cells
                SfGridGroupStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridGroupStyle.ChoiceList = SfGridGroupCollection

            Case "MIDI In Channel", "MIDI Out Channel" 'Set and activate the MIDI Channel collection into comboboxes of all MIDI Channel cells
                SfGridMidichannelStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridMidichannelStyle.ChoiceList = SfGridMidichannelCollection

            Case "MIDI In" 'Set and activate the MIDI In Note collection into comboboxes of all MIDI Note cells
                SfGridMidiInNoteStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridMidiInNoteStyle.ChoiceList = SfGridMidiInNoteCollection

            Case "MIDI Out" 'Set and activate the MIDI Out Note collection into comboboxes of all MIDI Note cells
                SfGridMidiOutNoteStyle = MainForm.SfGrid.Model(e.RowIndex, e.ColIndex)
                SfGridMidiOutNoteStyle.ChoiceList = SfGridMidiOutNoteCollection

        End Select

    End Sub


    ''' <summary>
    ''' Acts only on text box cells, and only the Info column has an action. Its text margin is
    ''' reset, and then the entered text is stored and sent on through SfGrid_Textboxes_Evaluate.
    ''' </summary>
    Sub SfGrid_CurrentCellEditingComplete(ByVal sender As Object, ByVal e As EventArgs) 'Event fires before SfGrid.CurrentCell.Text has changed to new content

        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform

        If MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).CellType = GridCellTypeName.TextBox Then
            Select Case MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).Tag.ToString
                Case "Info"
                    MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).TextMargins.Top = 0

                    'Evaluate soundname and part of channel it is placed after input has been finished:
                    SfGrid_Textboxes_Evaluate(currentcell)

                Case Else

            End Select
        End If
    End Sub


    Sub SfGrid_DrawCell(ByVal sender As Object, ByVal e As GridDrawCellEventArgs)
        'Graphics drawing in Syncfusion code would require a lot of style editing to make them work together. Moving the instructions to the "OnCellDrawn" event allow to do it AFTER everything was already drawn
    End Sub

    ''' <summary>
    ''' Runs after the grid has finished a cell, so these bars are painted over the finished cell.
    ''' In the Level column each body row gets two horizontal bars: left channel in the top half and
    ''' right channel in the bottom half.
    ''' </summary>
    Sub SfGrid_CellDrawn(ByVal sender As Object, ByVal e As GridDrawCellEventArgs)

        If e.ColIndex = SfG_Level And e.RowIndex > 0 Then

            Dim Bounds_Left As Rectangle = e.Bounds
            Dim Bounds_Right As Rectangle = e.Bounds

            ' The level is scaled from 0 to 32767 onto the cell width. For example, a 100 px cell
            ' and level 16384 give 100 / 32767 * 16384 ≈ 50.0, minus 1 is 49 px, before the insets
            ' below.
            Bounds_Left.Width = CInt((Bounds_Left.Width / 32767) * ADJS_VU_LeftChannel(e.RowIndex) - 1)
            ' Each bar takes half the cell height. The Integer assignment rounds, so 21 px gives
            ' 10.
            Bounds_Left.Height = Bounds_Left.Height / 2
            Bounds_Right.Width = CInt((Bounds_Right.Width / 32767) * ADJS_VU_RightChannel(e.RowIndex) - 1)
            Bounds_Right.Height = Bounds_Left.Height
            ' The right bar is shifted down by one bar height less 1 px, so the two bars share one
            ' pixel row.
            Bounds_Right.Offset(0, Bounds_Left.Height - 1)

            ' Each bar is drawn twice: a gray rectangle inset 1 px, then a turquoise one inset 1
            ' px further, which leaves a 1 px gray frame. For example, a 49 px wide bar becomes 47
            ' px gray and 45 px turquoise.
            Bounds_Left.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSlateGray, Bounds_Left)
            Bounds_Left.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.MediumTurquoise, Bounds_Left)

            Bounds_Right.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSlateGray, Bounds_Right)
            Bounds_Right.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.MediumTurquoise, Bounds_Right)

        End If

    End Sub


    'Fire right after the dropdown combobox closes
    Sub SfGrid_CurrentCellCloseDropDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.PopupClosedEventArgs)

        ' TryCast leaves renderer as Nothing for non-combobox cells, so only combobox dropdowns
        ' are handled here.
        Dim grid As GridControlBase = TryCast(sender, GridControlBase)
        Dim currentcell As GridCurrentCell = grid.CurrentCell
        Dim renderer As GridComboBoxCellRenderer = TryCast(currentcell.Renderer, GridComboBoxCellRenderer)
        Dim faded As Boolean = False

        If renderer IsNot Nothing Then
            ' EndEdit then Deactivate must run in this order: the first parses the chosen entry
            ' into the cell, and the second writes it to the cell. Only then is CellValue current
            ' for SfGrid_DropDowns_Evaluate.
            MainForm.SfGrid.CurrentCell.EndEdit() 'EndEdit gives the CurrentCell a chance to parse the dropdown selection and placing it in the CurrentCell
            MainForm.SfGrid.CurrentCell.Deactivate(True) 'Closes the cell so EndEdit can write the new value into the cell
            ' Pairs with the AddHandler in SfGrid_CurrentCellShowingDropDown. Without this
            ' removal, every opening would add another subscription and each item would be drawn
            ' several times.
            RemoveHandler renderer.ListBoxPart.DrawItem, AddressOf ListBoxPart_DrawItem

            If e.PopupCloseType = Syncfusion.Windows.Forms.PopupCloseType.Done Then
                ' Only a close by choosing an entry (Done) applies the value. The list's
                ' SelectedIndex is passed along for settings such as Sound and Surround that work
                ' by position.
                SfGrid_DropDowns_Evaluate(currentcell, renderer.ListBoxPart.SelectedIndex) 'When combobox dropdown is closed by a cellselection, write cellclick to cell
            Else
                ' Any other close type writes back the text saved at activation, undoing what the
                ' dropdown showed.
                MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).Text = SfGrid_Original_Cell_Text
            End If
        End If

    End Sub

    Sub SfGrid_CurrentCellShowingDropDown(ByVal sender As Object, ByVal e As GridCurrentCellShowingDropDownEventArgs)

        Dim grid As GridControlBase = TryCast(sender, GridControlBase)
        Dim currentcell As GridCurrentCell
        Dim renderer As GridComboBoxCellRenderer

        If grid IsNot Nothing Then
            currentcell = grid.CurrentCell
            renderer = TryCast(currentcell.Renderer, GridComboBoxCellRenderer)
            If currentcell IsNot Nothing Then
                ' Limits the visible part of the list to 10 rows, and longer lists scroll.
                CType(renderer.ListBoxPart, GridComboBoxListBoxPart).DropDownRows = 10 'Set number of rows of the ComboList
            Else
            End If
            If renderer IsNot Nothing Then
                ' Add Event Handlers
                AddHandler renderer.ListBoxPart.DrawItem, AddressOf ListBoxPart_DrawItem
                ' OwnerDrawFixed makes the list raise DrawItem for every entry with one shared
                ' height, which is what ListBoxPart_DrawItem expects. Setting the height to the
                ' font height keeps entries tight.
                renderer.ListBoxPart.DrawMode = DrawMode.OwnerDrawFixed
                renderer.ListBoxPart.ItemHeight = renderer.ListBoxPart.Font.Height
                ' Starts each opened list with no remembered highlight.
                SfGrid_SavedComboIndex = -1
            Else
            End If
        Else
        End If

    End Sub

    Sub SfGrid_CurrentCellKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Info cells end their edit on Enter, while Ctrl+Enter is left to insert a line break. In
        ' the combo columns, Left, Right, Backspace and Delete are swallowed while the cell is
        ' current.
        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell

        Select Case currentcell.ColIndex
            Case SfG_Info

                Select Case e.KeyCode
                    Case Keys.Return 'Deactivate Edit after Enter has been pressed in Info column
                        If My.Computer.Keyboard.CtrlKeyDown Then 'Allow line breaks with ctrl+enter

                        Else
                            currentcell.EndEdit()
                        End If
                End Select

            Case SfG_FadeIn, SfG_FadeInCurve, SfG_FadeOut, SfG_FadeOutCurve, SfG_PlayGroup, SfG_StopGroup, SfG_MidiIn, SfG_MidiInChannel, SfG_MidiOut, SfG_MidiOutChannel, SfG_Output, SfG_Sound, SfG_Surround

                Select Case e.KeyCode
                    Case Keys.Left, Keys.Right, Keys.Back, Keys.Delete
                        e.SuppressKeyPress = True
                End Select

        End Select

    End Sub

#End Region

#Region "Syncfusion SfGrid GridRenderers and Styles"

    '############## SYNCFUSION - Begin Custom code for fancy comboboxes - Do not change code

    Sub ListBoxPart_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        ' Paints one entry of a grid combobox dropdown. The Sound column is left-aligned and all
        ' others centred. The selected entry gets the highlight brush, and the entry highlighted
        ' before it is repainted plain, using SfGrid_SavedComboIndex.
        Dim currentcell As GridCurrentCell = MainForm.SfGrid.CurrentCell 'Read the currentcell from mainform
        ' IIf evaluates both branches and returns Nothing when sender is not a ListBox.
        Dim listbox As ListBox = DirectCast(IIf(TypeOf sender Is ListBox, sender, Nothing), ListBox)
        Dim format As New StringFormat()
        format.LineAlignment = StringAlignment.Center
        Dim itemtext As String
        Dim r As RectangleF
        Dim selectr As RectangleF

        Select Case currentcell.ColIndex
            Case SfG_Sound
                format.Alignment = StringAlignment.Near
            Case Else
                format.Alignment = StringAlignment.Center
        End Select

        ' DrawItem can arrive with Index -1, for example for an empty list, and nothing is drawn
        ' then.
        If e.Index < 0 Then Exit Sub
        itemtext = listbox.Items(e.Index).ToString()
        r = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        Dim br As New SolidBrush(System.Drawing.Color.GhostWhite)


        e.DrawBackground()

        ' Owner drawing does not clear the previous highlight by itself, so it is repainted here.
        ' For example, when the selection moves from entry 2 to entry 5, drawing entry 5 first
        ' refills entry 2 in GhostWhite with plain text, then stores 5 as the saved index.
        If listbox.SelectedIndex = e.Index Then

            'Deselect previous Item and reset it to previous appearance
            If SfGrid_SavedComboIndex <> -1 Then
                If SfGrid_SavedComboIndex <> listbox.SelectedIndex Then
                    selectr = CType(listbox.GetItemRectangle(SfGrid_SavedComboIndex), RectangleF)
                    e.Graphics.FillRectangle(br, selectr)
                    Draw_Listbox_Item(listbox.Items(SfGrid_SavedComboIndex).ToString(), listbox.Font, New SolidBrush(Color.Black), selectr, format, e)
                End If
            End If

            'Select and Highlight Item to be drawn
            SfGrid_SavedComboIndex = listbox.SelectedIndex
            e.Graphics.FillRectangle(T4_HighlightBrush, e.Bounds)
            Draw_Listbox_Item(itemtext, listbox.Font, New SolidBrush(Color.Black), r, format, e)

        Else
            'Draw the BackColor of the Item and the Item itself in  normal  appearance
            e.Graphics.FillRectangle(br, e.Bounds)
            Draw_Listbox_Item(itemtext, listbox.Font, New SolidBrush(Color.Black), r, format, e)
        End If

    End Sub

    ''' <summary>
    ''' Picks colour and font from markers in the entry text. Entries containing "(?)" are drawn in
    ''' red and entries containing "&gt;" in green, each with a temporary font from Main.CreateFont
    ''' that is disposed right after drawing. "(?)" is tested first, so an entry with both markers
    ''' is red. All other entries use the passed font and brush.
    ''' </summary>
    Sub Draw_Listbox_Item(ByVal item As String, ByVal fnt As Font, ByVal br As SolidBrush, ByVal rect As RectangleF, ByVal format As StringFormat, ByVal e As DrawItemEventArgs)

        Dim fnt2 As Font

        If item.Contains("(?)") Then
            fnt2 = Main.CreateFont(fnt.Name, fnt.Size, fnt.Bold, True, False, False) 'Draw missing soundfiles as italic text instead of bold
            e.Graphics.DrawString(item, fnt2, Brushes.Red, rect, format)
            fnt2.Dispose()
        ElseIf item.Contains(">") Then
            fnt2 = Main.CreateFont(e.Font.Name, e.Font.Size, e.Font.Bold, False, False, True) 'Draw subtitles in green, bold instead of dark green
            e.Graphics.DrawString(item, fnt2, Brushes.Green, rect, format)
            fnt2.Dispose()
        Else
            e.Graphics.DrawString(item, fnt, br, rect, format)
        End If

    End Sub

    '############## SYNCFUSION - End Custom code for fancy comboboxes - Do not change code

    '############## SYNCFUSION - Begin advanced Info text comments

    Sub SfGrid_DrawCommentIndicator(ByVal sender As Object, ByVal e As DrawCommentIndicatorEventArgs)
        ' Sets the indicator colour of cells with comments to white each time it is drawn.
        e.Style.CommentTip.CommentIndicatorColor = Color.White
    End Sub

    '############## SYNCFUSION - End advanced Info text comments


#End Region

#Region "Syncfusion own GridEvents"

    '############## SYNCFUSION Code begin for custom draw pushbuttons
    '############## OnDrawCellButtonBackground paints the button "faces" differently than default. We use this method to only get rid of the pushdown border while depressing the button - Do not change code

    Sub OnDrawCellButtonBackground(ByVal sender As Object, ByVal e As GridDrawCellButtonBackgroundEventArgs)

        ' Replaces Syncfusion's pushbutton background painting. Pushed with the mouse down, it
        ' paints the hovered face shifted 1 px. Pushed without the mouse down, it paints nothing
        ' of its own. Not pushed, it paints the hovered or normal face inset 1 px.
        Dim IsButtonHovering As Boolean = e.Button.IsHovering(e.Style.CellIdentity.RowIndex, e.Style.CellIdentity.ColIndex)
        Dim IsButtonMouseDown As Boolean = e.Button.IsMouseDown(e.Style.CellIdentity.RowIndex, e.Style.CellIdentity.ColIndex)

        If e.Style.CellType = GridCellTypeName.PushButton Then

            Dim innerRect As Rectangle

            ' ButtonState is a flag set, so the Pushed bit is tested with And instead of equality.
            If (e.ButtonState And Windows.Forms.ButtonState.Pushed) <> 0 Then

                'Slightly offset the face while the mouse is down
                If IsButtonMouseDown Then

                    ' FromLTRB trims 1 px from each edge, and Offset(1,1) moves the face down and
                    ' right so it looks pressed. For example, bounds 0,0 to 40,20 give 1,1 to
                    ' 39,19, which is shifted to 2,2 to 40,20.
                    innerRect = Rectangle.FromLTRB(e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Right - 1, e.Bounds.Bottom - 1)
                    innerRect.Offset(1, 1)
                    e.Graphics.FillRectangle(New SolidBrush(T5_ButtonFaceHovered), innerRect)

                End If

            Else

                '#### Set the background brush for frames, depending on if mouse is hovering or not
                If IsButtonHovering Then

                    innerRect = Rectangle.FromLTRB(e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Right - 1, e.Bounds.Bottom - 1)
                    e.Graphics.FillRectangle(New SolidBrush(T5_ButtonFaceHovered), innerRect)

                Else

                    innerRect = Rectangle.FromLTRB(e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Right - 1, e.Bounds.Bottom - 1)
                    e.Graphics.FillRectangle(New SolidBrush(T5_ButtonFace), innerRect)

                End If

            End If

            ' Cancelling suppresses the default background for pushbutton cells only. Other cell
            ' types fall through to Syncfusion's own drawing.
            e.Cancel = True
        End If

    End Sub

    '############## SYNCFUSION Code end for custom draw pushbuttons

    Sub SfGrid_ColsMoved(ByVal sender As Object, ByVal e As GridRangeMovedEventArgs)
        ' Columns can be dragged to new positions, and the handlers in this module compare column
        ' numbers with the SfG_ values. Get_Column_Indexes is therefore run after every move.
        Get_Column_Indexes()
    End Sub

    Sub SfGrid_ResizingColumns(ByVal sender As Object, ByVal e As GridResizingColumnsEventArgs)
        ' Any resize whose range begins at column 0 is cancelled, so the row header column keeps
        ' its width.
        If e.Columns.Left = 0 Then e.Cancel = True
    End Sub

    Private Sub SfGrid_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub

    Private Sub SfGrid_CellMouseDown(ByVal sender As Object, ByVal e As GridCellMouseEventArgs)
    End Sub


    Private Sub SfGrid_CellMouseUp(ByVal sender As Object, ByVal e As GridCellMouseEventArgs)
    End Sub

    Private Sub SfGrid_GridControlMouseDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.CancelMouseEventArgs)
    End Sub

    Private Sub SfGrid_CheckBoxClick(ByVal sender As Object, ByVal e As GridCellClickEventArgs)
    End Sub

    Private Sub SfGrid_SaveCellInfo(ByVal sender As Object, ByVal e As GridSaveCellInfoEventArgs)

    End Sub

    Private Sub SfGrid_CellsChanged(ByVal sender As Object, ByVal e As GridCellsChangedEventArgs)


    End Sub

    Private Sub SfGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub SfGrid_CellButtonClicked(ByVal sender As Object, ByVal e As GridCellButtonClickedEventArgs)

    End Sub

#End Region

#Region "Counter Control Upper Right of Screen"

    Sub SfTrackBar_GridRowHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The trackbar value is passed straight to Set_Grid_Height each time it changes.
        Set_Grid_Height(MainForm.SfTrackBar_GridRowHeight.Value)
    End Sub

    Sub SfTrackBar_GridRowHeight_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Every key is marked handled.
        e.Handled = True
    End Sub

#End Region

#Region "SFGrid Evaluation events"


    ''' <summary>
    ''' Stores the edited Info text for the row in Preset_TempBuffer.Info and copies it to any
    ''' marked range. It is then optionally sent to the remote and display outputs, and finally
    ''' T3_Set_Info is called.
    ''' </summary>
    Sub SfGrid_Textboxes_Evaluate(ByVal currentcell As GridCurrentCell) 'Info

        Dim rowindex As Short = CShort(currentcell.RowIndex)
        ' CellValue is converted with CStr.
        Dim infotext As String = CStr(MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).CellValue)

        Preset_TempBuffer.Info(rowindex) = infotext
        Copy_Setting_To_Range("Info", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)

        If Preferences.chkJLCEnabled.Checked And Preferences.chkJLCUseInfoText.Checked Then JLCRemotes.SendSoundname(rowindex, Preset_TempBuffer.Info(rowindex))
        ' Line breaks entered with Ctrl+Enter are replaced by spaces, so the display gets the text
        ' on one line.
        If Preferences.chkTREnabled.Checked And ComMode = "TR-3" Then GTT70ADisplay.Draw_Channel_Name(rowindex, Preset_TempBuffer.Info(rowindex).Replace(vbNewLine, " "))

        T3_Set_Info(rowindex, Preset_TempBuffer.Info(rowindex))

    End Sub

    ''' <summary>
    ''' Toggles a checkbox-style static cell by its text, then applies the new state to the channel
    ''' setting named by the cell's Tag and copies it to the marked range. Restart, Loop, Pause,
    ''' Hold, Jump, Auto and Range also call their T3_ setter. Fades, MIDI, GPIO and MTC do not.
    ''' </summary>
    Sub SfGrid_Checkboxes_Evaluate(ByVal row As Integer, ByVal col As Integer)

        Dim rowindex As Short = CShort(row)
        Dim CheckStatus As Boolean
        Dim checkbox As String = ""
        checkbox = MainForm.SfGrid(row, col).Tag.ToString

        ' Only the exact text "o" counts as unchecked. Any other text, including an empty cell, is
        ' treated as checked and turns into "o" with CheckStatus False.
        If MainForm.SfGrid(row, col).Text = "o" Then
            MainForm.SfGrid(row, col).Text = "þ"
            CheckStatus = True
        Else
            MainForm.SfGrid(row, col).Text = "o"
            CheckStatus = False
        End If

        Select Case checkbox
            Case "Restart"
                SetRestart(rowindex, CheckStatus)
                T3_Set_Restart(rowindex, CheckStatus)
                Copy_Setting_To_Range("Restart", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Loop"
                SetLoop(rowindex, CheckStatus)
                T3_Set_Loop(rowindex, CheckStatus)
                Copy_Setting_To_Range("Loop", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Pause"
                SetPause(rowindex, CheckStatus)
                T3_Set_Pause(rowindex, CheckStatus)
                Copy_Setting_To_Range("Pause", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Hold"
                SetHold(rowindex, CheckStatus)
                T3_Set_Hold(rowindex, CheckStatus)
                Copy_Setting_To_Range("Hold", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Jump"
                SetJump(rowindex, CheckStatus)
                T3_Set_Jump(rowindex, CheckStatus)
                Copy_Setting_To_Range("Jump", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Auto"
                SetAuto(rowindex, CheckStatus)
                T3_Set_Autostart(rowindex, CheckStatus)
                Copy_Setting_To_Range("Auto", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Range"
                SetRange(rowindex, CheckStatus)
                T3_Set_Range(rowindex, CheckStatus)
                Copy_Setting_To_Range("Range", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Fades"
                SetFades(rowindex, CheckStatus)
                Copy_Setting_To_Range("Fades", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MIDI"
                SetMidi(rowindex, CheckStatus)
                Copy_Setting_To_Range("MIDI", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "GPIO"
                SetGPIO(rowindex, CheckStatus)
                Copy_Setting_To_Range("GPIO", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MTC"
                SetMTC(rowindex, CheckStatus)
                Copy_Setting_To_Range("MTC", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
        End Select

    End Sub

    ''' <summary>
    ''' Applies a closed dropdown's choice to the channel setting named by the cell's Tag. Most
    ''' settings take the cell text, already committed by EndEdit, while Sound and Surround use the
    ''' list position. Each branch then copies the setting to the marked range, except where it
    ''' exits early.
    ''' </summary>
    Sub SfGrid_DropDowns_Evaluate(ByVal currentcell As GridCurrentCell, ByVal selected_index As Integer)


        Dim databasevariable As String = CStr(MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).Tag)
        Dim cellvalue As String = CStr(MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).CellValue)
        Dim rowindex As Short = CShort(currentcell.RowIndex)

        Select Case databasevariable
            Case "Sound"
                ' Sound entries marked "(?)" keep red text in the cell, and all others black.
                If cellvalue.Contains("(?)") Then
                    MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).TextColor = System.Drawing.Color.Red
                Else
                    MainForm.SfGrid(currentcell.RowIndex, currentcell.ColIndex).TextColor = System.Drawing.Color.Black
                End If
                ' The sound is loaded by its position in the list, not by its text, and the
                ' channel's auto cues are then refreshed.
                LoadSoundBasedOnIndex(rowindex, selected_index, True, True, True) 'Load new sound into channel and write to grid
                CueList.UpdateChannelAutoCues(rowindex)
            Case "Fade In"
                SetFadeIn(rowindex, cellvalue)
                Copy_Setting_To_Range("Fade In", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Fade Out"
                SetFadeOut(rowindex, cellvalue)
                Copy_Setting_To_Range("Fade Out", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Fade In Curve"
                SetFadeInCurve(rowindex, cellvalue)
                Copy_Setting_To_Range("Fade In Curve", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Fade Out Curve"
                SetFadeOutCurve(rowindex, cellvalue)
                Copy_Setting_To_Range("Fade Out Curve", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Output"
                ' An empty choice restores the output from the device name stored in
                ' Preset_TempBuffer and exits. In that case nothing is copied to the range.
                If cellvalue = "" Then
                    Set_Output(rowindex, Preset_TempBuffer.SoundDeviceName(rowindex))
                    Exit Sub
                Else
                    ChangeOutputDevice(rowindex, cellvalue, False)
                    ShowMainOutputDevice(rowindex)
                End If
                Copy_Setting_To_Range("Output", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Surround"
                ' Surround is applied only with the WDM or WASAPI engine and more than two
                ' speakers on the channel's device. The configuration is set, the speaker chosen
                ' by list position, and the sound reloaded with playback continued. With other
                ' engines nothing is applied, but the range copy still runs.
                If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                    If ADJS_Get_Surround_Speakers_Count(rowindex) > 2 Then
                        ADJS_Set_Surround_Configuration(0)
                        SetSurroundSpeaker(rowindex, selected_index)
                        ReloadSoundAndContinuePlayback(rowindex)
                    Else
                        ' The warning is shown only for the English and German interface
                        ' languages. Any other language exits without a message.
                        If UILanguage = "english" Then MessageBox.Show("Audio device is not configured for Surround!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        If UILanguage = "deutsch" Then MessageBox.Show("Audiogerät ist nicht für Surround konfiguriert!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If

                Copy_Setting_To_Range("Surround", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)

            Case "Play Group"
                SetPlayGroup(rowindex, cellvalue, True)
                T3_Set_PlayGroup(rowindex, cellvalue)
                Copy_Setting_To_Range("Play Group", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Stop Group"
                SetStopGroup(rowindex, cellvalue, True)
                T3_Set_StopGroup(rowindex, cellvalue)
                Copy_Setting_To_Range("Stop Group", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MIDI In Channel"
                Set_Midi_In_Channel(rowindex, cellvalue)
                Copy_Setting_To_Range("MIDI In Channel", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MIDI Out Channel"
                Set_Midi_Out_Channel(rowindex, cellvalue)
                Copy_Setting_To_Range("MIDI Out Channel", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MIDI In"
                Set_Midi_In_Note(rowindex, cellvalue)
                Copy_Setting_To_Range("MIDI In", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
                ' Choosing "Matrix" stores that value and also opens the MIDI matrix window.
                If cellvalue = "Matrix" Then MIDIMatrix.Show()
            Case "MIDI Out"
                Set_Midi_Out_Note(rowindex, cellvalue)
                Copy_Setting_To_Range("MIDI Out", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
                If cellvalue = "Matrix" Then MIDIMatrix.Show()
        End Select
    End Sub

    ''' <summary>
    ''' status is True on press (from SfGrid_MouseDown) and False on release (from SfGrid_MouseUp).
    ''' Play acts on both. Rewind and Forward spool while held and stop on release. Most other
    ''' buttons act only on press, and File selects the channel on both.
    ''' </summary>
    Sub SfGrid_PushButtons_Evaluate(ByVal row As Integer, ByVal col As Integer, ByVal status As Boolean)

        Dim rowindex As Short = CShort(row)
        Dim databasevariable As String = CStr(MainForm.SfGrid(row, col).Tag)

        Select Case databasevariable
            Case "_Play"
                If status Then
                    PlayButtonPressed(rowindex)
                Else
                    PlayButtonReleased(rowindex)
                End If
            Case "_Pause"
                If status Then PauseSound_Chain(rowindex)
            Case "_Stop"
                If status Then StopButtonPressed(rowindex)
            Case "_Rewind"
                If status Then
                    SpoolRewind(rowindex)
                Else
                    SpoolStop()
                End If
            Case "_Forward"
                If status Then
                    SpoolForward(rowindex)
                Else
                    SpoolStop()
                End If
            Case "_Previous"
                If status Then JumpToPrevious_Chain(rowindex)
            Case "_Next"
                If status Then JumpToNext_Chain(rowindex)
            Case "Preview"
                ' Preview does nothing for a channel without a loaded sound.
                If ADJS_SoundIsLoaded(rowindex) = 0 Then Exit Sub
                If status Then
                    ' Channel index 0 is tested here, not the row's channel. While it plays,
                    ' pressing Preview on any row stops the preview and closes its window, so the
                    ' button toggles.
                    If Not ADJS_ChannelIsPlaying(0) Then
                        Preview_Play(Preset_TempBuffer.LoadedSoundFile(rowindex))
                        If UILanguage = "english" Then PreviewControl.Text = "Preview Channel " & rowindex.ToString
                        If UILanguage = "deutsch" Then PreviewControl.Text = "Vorhören Kanal " & rowindex.ToString
                        PreviewControl.Show()
                        PreviewControl.lblPreviewSoundname.Text = File_ReadWrite.ExtractFilename(Preset_TempBuffer.LoadedSoundFile(rowindex), False)
                    Else
                        Preview_Stop()
                        PreviewControl.Close()
                    End If
                Else

                End If
            Case "Cue"
                If status Then
                    ' The Cue button's Description text decides the action: "6" searches for a
                    ' cue-in point, and anything else resets it.
                    If MainForm.SfGrid(rowindex, SfG_Cuebutton).Description = "6" Then
                        ADJS_FindCueInPoint(rowindex, False)
                    Else
                        ADJS_ResetCueInPoint(rowindex)
                    End If
                End If
            Case "File"
                SelectChannel(CShort(row))
                If status Then
                    ' Which loading mode runs depends on the preferences radio buttons. If neither
                    ' is checked, the press opens no dialog.
                    If Preferences.rbtnLoadsOneSoundOnly.Checked Then
                        OpenSoundWithDialog(rowindex, SoundDirectory, False, True) 'Load, no Multi-select and autoplay after loading
                    ElseIf Preferences.rbtnAddsMultipleSoundsToSoundlist.Checked Then
                        OpenSoundWithDialog(rowindex, SoundDirectory, True, False) 'Load, multi-select and no autoplay after loading (doesn't really matter)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Wheel direction comes from the sign of e.Delta, and a Delta of -1 to 1 changes nothing.
    ''' Every branch copies the setting to the marked range afterwards, even when the value did not
    ''' move.
    ''' </summary>
    Sub SfGrid_Mouse_Wheel_Evaluate(ByVal row As Integer, ByVal col As Integer, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim speed As Single = 1.0
        Dim multiplier As Integer = 1
        Dim rowindex As Short = CShort(row)
        Dim databasevariable As String = MainForm.SfGrid(row, col).Tag.ToString

        Select Case databasevariable
            Case "Volume"
                ' Holding Shift gives volume steps of 0.1 instead of 1.0.
                If My.Computer.Keyboard.ShiftKeyDown Then
                    speed = 0.1
                Else
                    speed = 1.0
                End If
                If e.Delta > 1 Then
                    Inc_Dec_Volume(rowindex, True, speed)
                ElseIf e.Delta < -1 Then
                    Inc_Dec_Volume(rowindex, False, speed)
                End If
                Copy_Setting_To_Range("Volume", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Pan"
                If e.Delta > 1 Then
                    Inc_Dec_Pan(rowindex, True, 1)
                ElseIf e.Delta < -1 Then
                    Inc_Dec_Pan(rowindex, False, 1)
                End If
                Copy_Setting_To_Range("Pan", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "Vari"
                If e.Delta > 1 Then
                    Inc_Dec_Varispeed(rowindex, True)
                ElseIf e.Delta < -1 Then
                    Inc_Dec_Varispeed(rowindex, False)
                End If
                Copy_Setting_To_Range("Varispeed", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MTC Start"
                multiplier = 1
                ' MTC steps are counted in frames. Shift steps one second (MTCFrameRate frames),
                ' Alt one minute, and Shift with Alt one hour. For example, at 25 frames per
                ' second these are 25, 1500 and 90000 frames. The combined test comes last so it
                ' overrides the Alt result.
                If My.Computer.Keyboard.ShiftKeyDown Then multiplier = MTCFrameRate
                If My.Computer.Keyboard.AltKeyDown Then multiplier = MTCFrameRate * 60
                If My.Computer.Keyboard.ShiftKeyDown And My.Computer.Keyboard.AltKeyDown Then multiplier = MTCFrameRate * 60 * 60

                If e.Delta > 1 Then
                    Inc_Dec_MTC_Start(rowindex, True, multiplier)
                ElseIf e.Delta < -1 Then
                    Inc_Dec_MTC_Start(rowindex, False, multiplier)
                End If
                Copy_Setting_To_Range("MTC Start", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
            Case "MTC Stop"
                multiplier = 1
                If My.Computer.Keyboard.ShiftKeyDown Then multiplier = MTCFrameRate
                If My.Computer.Keyboard.AltKeyDown Then multiplier = MTCFrameRate * 60
                If My.Computer.Keyboard.ShiftKeyDown And My.Computer.Keyboard.AltKeyDown Then multiplier = MTCFrameRate * 60 * 60
                If e.Delta > 1 Then
                    Inc_Dec_MTC_Stop(rowindex, True, multiplier)
                ElseIf e.Delta < -1 Then
                    Inc_Dec_MTC_Stop(rowindex, False, multiplier)
                End If
                Copy_Setting_To_Range("MTC Stop", rowindex, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)

        End Select

    End Sub

    ''' <summary>
    ''' Finds the cell under the cursor, then measures the click's distance from that cell's left
    ''' edge and passes it on as a pixel offset for seeking.
    ''' </summary>
    Sub SfGrid_Progressbar_Evaluate(ByVal pt As Point)

        Dim pos As Point = MainForm.SfGrid.PointToClient(System.Windows.Forms.Cursor.Position) 'Get Client Coordinates in Grid of MousePosition
        Dim row As Integer
        Dim col As Integer
        MainForm.SfGrid.PointToRowCol(pos, row, col) 'Get the Integer Coordinates converted from point Coordinates
        ' RangeInfoToRectangle gives the cell's rectangle in grid client coordinates, the same
        ' space as pt. For example, a click at x 530 on a cell starting at x 400 gives an offset
        ' of 130.
        Dim screenRect As System.Drawing.Rectangle = MainForm.SfGrid.RangeInfoToRectangle(GridRangeInfo.Cell(row, col))
        Dim x As Integer = pt.X - screenRect.X
        SfGrid_Set_Mouse_Position_Playback(CShort(row), x)

    End Sub

    ''' <summary>
    ''' Opens the editor window for a static value cell. For MTC Start and Stop the target channel
    ''' and column are stored in TC_Input_Target_Channel and TC_Input_Target_Option before the
    ''' window is shown, and its input is prefilled with the cell's current text. Both use
    ''' SelectedChannel as the row.
    ''' </summary>
    Sub SfGrid_Static_Textboxes_Delegate(ByVal tag As String)

        Select Case tag
            Case "Time"
                LocateTime.Show()
            Case "GPIO In", "GPIO Out"
                Preferences.tabPreferences.SelectedTab = Preferences.tabGPIO
                Preferences.Show()
            Case "Range Start", "Range End"
                AudioEditor.ASE_LoadSoundFromSelectedChannel = True
                AudioEditor.ASE_EditorMode = "Range"
                AudioEditor.Show()
            Case "MTC Start"
                TC_Input_Target_Channel = SelectedChannel
                TC_Input_Target_Option = SfG_MTCStart
                TimecodeInput.Text = "MTC Start Input"
                TimecodeInput.medTCInput.Text = MainForm.SfGrid(SelectedChannel, SfG_MTCStart).Text
                TimecodeInput.Show()
            Case "MTC Stop"
                TC_Input_Target_Channel = SelectedChannel
                TC_Input_Target_Option = SfG_MTCStop
                TimecodeInput.Text = "MTC Stop Input"
                TimecodeInput.medTCInput.Text = MainForm.SfGrid(SelectedChannel, SfG_MTCStop).Text
                TimecodeInput.Show()
        End Select

    End Sub

#End Region

#Region "SfGrid-Soundlist"

    ''' <summary>
    ''' Handles a click in a channel's hosted sound list, where the ListBox Tag holds the channel
    ''' number. The chosen entry is loaded at once, or after a short delay through
    ''' SfGrid_HostedSoundlistTimer when UseLoadDelay is set. Any runtime error jumps to the end and
    ''' is ignored.
    ''' </summary>
    Sub SfGrid_SoundlistArray_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim channel As Short
        Dim width As Integer = CType(sender, ListBox).Width 'Width of the comboboxlike listbox bar

        On Error GoTo ErrHandler

        If My.Computer.Keyboard.CtrlKeyDown Then Exit Sub 'Exit sub if multiple cells were selected with CTRL 

        If e.Button = Windows.Forms.MouseButtons.Right Then
            MainForm.SfGrid.ContextMenuStrip = MainForm.ContextMenuChannelGrid
        End If

        'Get the clicked SfGrid(row,column)
        Dim clickposition As New Point(e.X, e.Y)
        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0
        MainForm.SfGrid.PointToRowCol(clickposition, rowindex, colindex)

        'Only select the SfGrid_Soundlistarray() of LClick if mouse is NOT on small pushbutton of combostyle soundlist
        If clickposition.X > width - 16 Then
            Exit Sub
        End If

        'Put soundlistarray of selected channel in a buffer
        channel = CShort(CType(sender, ListBox).Tag)
        ' The clicked list and its index are kept in module state so SfGrid_SoundlistArray_MouseUp
        ' can restore that index.
        SfGrid_SelectedHostedListbox = CType(sender, ListBox)
        SfGrid_HostedListboxSelectedIndex = SfGrid_SelectedHostedListbox.SelectedIndex

        If SfGrid_SelectedHostedListbox.Items.Count > 0 Then

            If UseLoadDelay = True Then
                ' The timer is started only if it is not already running, but the tick count is
                ' refreshed on every click. The waiting period is therefore measured from the
                ' latest click.
                If MainForm.SfGrid_HostedSoundlistTimer.Enabled = False Then
                    MainForm.SfGrid_HostedSoundlistTimer.Interval = 50
                    MainForm.SfGrid_HostedSoundlistTimer.Enabled = True
                    MainForm.SfGrid_HostedSoundlistTimer.Start()
                End If
                SfGrid_HostedSoundList_KeyPressTime = My.Computer.Clock.TickCount

            Else

                LoadSoundBasedOnIndex(channel, SfGrid_HostedListboxSelectedIndex, True, False, True) 'Load and write to grid
                CueList.UpdateChannelAutoCues(channel)

            End If

        End If

        If channel <> SelectedChannel Then
            SelectChannel(channel)
        End If

' Target of On Error: a failure anywhere above ends the handler quietly.
ErrHandler:

    End Sub

    ''' <summary>
    ''' With Ctrl held, the list is set back to the entry stored in Preset_TempBuffer.PathlistIndex
    ''' and nothing else happens. Otherwise the list's selection is reset to the index taken at
    ''' MouseDown, unless the release is over the button area.
    ''' </summary>
    Sub SfGrid_SoundlistArray_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim clickposition As New Point(e.X, e.Y)
        Dim rowindex As Integer = 0
        Dim colindex As Integer = 0

        On Error GoTo ErrHandler

        If My.Computer.Keyboard.CtrlKeyDown Then
            Dim channel As Short = CShort(CType(sender, ListBox).Tag)
            Select_Hosted_Soundlist_Entry(channel, Preset_TempBuffer.PathlistIndex(channel))
            Exit Sub
        End If

        MainForm.SfGrid.PointToRowCol(clickposition, rowindex, colindex)

        'Don't let Mouseup event fire if mousepointer has been moved out of the "Soundlist" region
        If clickposition.X > CType(sender, ListBox).Width - 17 Then
            Exit Sub
        End If

        'Sync the listbox selectedindex with the "one time" click-setting
        CType(sender, ListBox).SelectedIndex = SfGrid_HostedListboxSelectedIndex
        CType(sender, ListBox).Refresh()

ErrHandler:

    End Sub

    Sub SfGrid_SoundlistArray_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        'Empty cause doesn't make sense
        'Used to paint the Soundlistarray somehow around acception time, but does not do the trick...
    End Sub

    ''' <summary>
    ''' Paints entries of a hosted channel sound list. The channel comes from the sender's Tag, and
    ''' the text is read from SfGrid_SoundlistArray(channel). The highlight is drawn for the
    ''' selected state. Entries with "(?)" are red and entries with "&gt;" green, each in its own
    ''' font. Others use the item's fore colour, whose brush the Using block disposes.
    ''' </summary>
    Sub SfGrid_SoundListArray_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        Dim channel As Integer

        On Error GoTo ErrHandler

        If e.Index = -1 Then
            Exit Sub
        Else
            channel = CInt(CType(sender, ListBox).Tag)
            If SfGrid_SoundlistArray(channel).Items.Count > 0 Then

                Dim currentString As String = SfGrid_SoundlistArray(channel).Items(e.Index).ToString()
                ' ItemHeight is set from the list's font on every draw.
                SfGrid_SoundlistArray(channel).ItemHeight = SfGrid_SoundlistArray(channel).Font.Height

                e.DrawBackground()

                ' If the ListBox has focus, draw the selection rectangle around the selected activated item
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    ' Draw the rectangle around the selected item, if ListBox selected  2017_T4_Darkblue
                    e.Graphics.FillRectangle(T4_HighlightBrush, e.Bounds)
                End If

                'Paint text in red if selected soundfile is missing or green if recognized as contentmarked subtitle
                If currentString.Contains("(?)") Then
                    e.Graphics.DrawString(SfGrid_SoundlistArray(channel).Items(e.Index).ToString(), SfGrid_HostedSoundlist_Font_Missing, Brushes.Red, e.Bounds)
                ElseIf currentString.Contains(">") Then
                    e.Graphics.DrawString(SfGrid_SoundlistArray(channel).Items(e.Index).ToString(), SfGrid_HostedSoundlist_Font_Caption, Brushes.Green, e.Bounds)
                Else
                    Using foreBrush As New SolidBrush(e.ForeColor)
                        e.Graphics.DrawString(SfGrid_SoundlistArray(channel).Items(e.Index).ToString(), e.Font, foreBrush, e.Bounds)
                    End Using
                End If
            End If
        End If

ErrHandler:

    End Sub

    Sub SfGrid_Set_Mouse_Position_Playback(ByVal channel As Short, ByVal position As Integer)

        On Error GoTo ErrHandler

        If ADJS_SoundIsLoaded(channel) = 0 Then Exit Sub

        ' Converts the pixel offset into a whole percentage of the progress column width. For
        ' example, width 200 and offset 150 give 75. Only 0 to 99 is applied, so 100 or more and
        ' negative offsets change nothing. A zero width makes CShort overflow, and the error
        ' handler then ends the call.
        Dim ColWidth As Integer = MainForm.SfGrid.Cols.Size(SfG_Progress)
        Dim percent As Short = CShort(100 / ColWidth * position)

        If percent >= 0 And percent < 100 Then
            ADJS_SetPlaybackPositionPercent(channel, percent)
            Set_Progressbar(channel, percent)
        End If

        Exit Sub

ErrHandler:

    End Sub

#End Region

#Region "Printer"

    ''' <summary>
    ''' Prints the grid as a tracksheet inside BeginUpdate and EndUpdate. The tracksheet column
    ''' hiding is applied first, and a preview dialog is shown. Afterwards the print dialog is
    ''' always shown, and printing happens unless it was cancelled. Any exception is reported in the
    ''' interface language. The column visibility is then restored from ColumnsSetup and drawing is
    ''' resumed, whatever the outcome.
    ''' </summary>
    Sub SfGrid_Print_Tracksheet()

        'Code in Windows Forms printing tutorial
        'https://help.syncfusion.com/windowsforms/print-gridcontrol/getting-started

        MainForm.SfGrid.BeginUpdate()
        File_ReadWrite.SfGrid_Save_Tracksheet_Hide_Columns()

        Try
            Dim result As DialogResult = DialogResult.None
            ' One GridPrintDocumentAdv serves both the preview and the later print dialog, so page
            ' and header settings apply to both.
            Dim GPD As New GridPrintDocumentAdv(MainForm.SfGrid)
            Dim PPD As New PrintPreviewDialog()
            PPD.Document = GPD
            GPD.HeaderHeight = 30
            GPD.FooterHeight = 20

            'Set the HeaderText for the document.
            GPD.HeaderPrintStyleInfo.Text = "Teatro Tracksheet - " & Preset(SelectedPreset).Name

            'Set the FooterText for the document.        
            GPD.FooterPrintStyleInfo.Text = "Printed: " & DateTime.Now

            'To Print the document with the specified name.
            GPD.DocumentName = "Tracksheet"

            'To set the font for the text.
            GPD.HeaderPrintStyleInfo.TextColor = Color.Black
            GPD.HeaderPrintStyleInfo.Font.Bold = True
            GPD.HeaderPrintStyleInfo.Font.Size = 15

            'To set the page margins for the particular document.
            GPD.DefaultPageSettings.Margins.Left = 50
            GPD.DefaultPageSettings.Margins.Right = 50
            GPD.DefaultPageSettings.Margins.Top = 25
            GPD.DefaultPageSettings.Margins.Bottom = 25

            'Provides options for horizontal alignment of text in the page header
            GPD.HeaderPrintStyleInfo.HorizontalAlignment = GridHorizontalAlignment.Center

            'Provides options for horizontal alignment of text in the page footer
            GPD.FooterPrintStyleInfo.HorizontalAlignment = GridHorizontalAlignment.Left

            'To show the preview of the document.
            PPD.ShowDialog()

            'Creates a new printer dialog instance
            Dim PD As New PrintDialog()
            PD.Document = GPD

            ' Initializes the PrintDialog options
            PD.AllowCurrentPage = True 'Enables the Current Page option button to print the current page
            PD.AllowPrintToFile = False 'Disables the Print to file option button in the dialog
            PD.AllowSelection = False 'Disables the Selection option button in the dialog
            PD.AllowSomePages = True 'Enables the Pages option button to print a range of pages
            PD.PrinterSettings.MinimumPage = 1 'Minimum Page number used in page range
            PD.PrinterSettings.FromPage = 1 'Start given page number in dialog

            'To open the print dialog.
            result = PD.ShowDialog()

            ' If Cancel Button was clicked in Print dialog return back
            If result = DialogResult.Cancel Then
                ' Exit Try jumps past the Catch to the code after End Try, so column visibility is
                ' still restored and EndUpdate still runs.
                Exit Try
            End If

            'To print the document.
            GPD.Print()

        Catch ex As Exception

            If UILanguage = "english" Then
                MessageBox.Show("Error while printing: " & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Fehler während des Druckens: " & ex.ToString, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        'Restore Columnvisibility according to the selected Filtersettings for the Tracksheet printout
        ColumnsSetup.Show_Hide_Columns_Based_On_Checkboxes()

        MainForm.SfGrid.EndUpdate()

    End Sub

#End Region

    ''' <summary>
    ''' Builds a Font by combining the requested style flags with Or onto Regular, so any mix of
    ''' bold, italic and strikeout works. The caller owns the returned Font and has to dispose it.
    ''' </summary>
    Private Function CreateFont(ByVal fontName As String, ByVal fontSize As Single, ByVal isBold As Boolean, ByVal isItalic As Boolean, ByVal isStrikeout As Boolean) As Font

        Dim style As FontStyle = FontStyle.Regular

        If isBold Then style = style Or FontStyle.Bold
        If isItalic Then style = style Or FontStyle.Italic
        If isStrikeout Then style = style Or FontStyle.Strikeout

        Dim newfont As New Font(fontName, fontSize, style)
        Return newfont

    End Function


End Module
