' Handles mouse, keyboard and painting events for the channel grid, a FlexGrid whose rows 1 to 64
' are channels and whose column 0 holds channel numbers. A left-button press opens the cell editor
' for editable columns, stores the pressed column in SelectedColumnName and SelectedColumnIndex,
' and calls the mouse-down dispatcher. The mouse-up handler later dispatches with those same
' stored values, so it depends on the press having set them. Main.MouseInvalid is raised while the
' pointer is over the header row or the number column, and it blocks both dispatcher calls.
' Right-clicks choose which context menu the grid shows, and owner drawing paints the progress and
' level bars.
Option Strict On

Imports C1.Win.C1FlexGrid
Imports SkinSoft.VisualStyler
Imports System.Drawing

Partial Module Grid

    Public Sub ChannelGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' For these columns a left click goes straight into edit mode, and the editor button
            ' appears only while the cell is being edited.
            Select Case ChannelGrid.Cols(ChannelGrid.Col).Name
                Case "Info", "Fade In", "Fade Out", "Fade In Curve", "Fade Out Curve", "Output", "Surround", "Play Group", "Stop Group", "Midi In", "Midi In Channel", "Midi Out", "Midi Out Channel", "Sound", "MTC Start", "MTC Stop"
                    ChannelGrid.ShowButtons = ShowButtonsEnum.WhenEditing
                    ChannelGrid.StartEditing()
            End Select
            ' MouseCol is negative when the press lands outside every column, and then nothing is
            ' recorded or dispatched.
            If ChannelGrid.MouseCol >= 0 Then
                ' A press on the number column anchors a new range selection at the current row
                ' and resets all 64 number cells to the plain style; MouseMove then extends
                ' EditSelectionEnd while the button is held.
                If ChannelGrid.MouseCol = 0 Then
                    EditSelectionStart = CShort(ChannelGrid.Row)
                    EditSelectionEnd = CShort(ChannelGrid.Row)
                    For row As Integer = 1 To 64
                        ChannelGrid.SetCellStyle(row, 0, "ChannelNumberStop")
                    Next
                End If
                ' MouseUp dispatches with these stored values instead of reading the grid again,
                ' so the release is attributed to the column that was pressed.
                SelectedColumnName = ChannelGrid.Cols(ChannelGrid.Col).Name
                SelectedColumnIndex = ChannelGrid.Col
                ' On the Progress column the horizontal pixel position e.X is passed to
                ' Audio.SetMousePositionPlayback together with the row and column.
                If ChannelGrid.Col = ChannelGrid.Cols("Progress").Index Then
                    Audio.SetMousePositionPlayback(CShort(ChannelGrid.MouseRow), e.X, ChannelGrid.Col)
                End If
                If Not Main.MouseInvalid Then
                    FunctionDispatcherMouseDown(CShort(ChannelGrid.MouseRow), SelectedColumnName, SelectedColumnIndex)
                End If
                ' SelectChannel runs only when the row differs from SelectedChannel, so clicks
                ' inside the selected channel do not select it again.
                If ChannelGrid.Row <> SelectedChannel Then
                    Main.SelectChannel(CShort(ChannelGrid.Row))
                End If
            End If
        ElseIf e.Button = MouseButtons.Right Then
            ' Outside any column this calls ChangeEmptyAreaBackgroundColor. On the header row it
            ' picks the column-style menu, and on a channel row it selects that channel first and
            ' then shows the channel menu.
            If ChannelGrid.MouseCol < 0 Then
                ChangeEmptyAreaBackgroundColor()
            ElseIf ChannelGrid.MouseRow = 0 Then
                SelectedColumnIndex = ChannelGrid.MouseCol
                ' The header's column group decides which style items are enabled: none for
                ' transport and file columns, only background, border and reset for the indicator
                ' group, and all items for the remaining columns.
                Select Case ChannelGrid.Cols(ChannelGrid.MouseCol).Name
                    Case "Channelnumber"
                        ' With no ContextMenuStrip set, a right-click on this header shows no
                        ' menu.
                        ChannelGrid.ContextMenuStrip = Nothing
                    Case "_Play", "_Pause", "_Stop", "_Rewind", "_Forward", "_Previous", "_Next", "Cue", "File", "Preview"
                        My.Forms.MainForm.ContextMenuColumnFont.Enabled = False
                        My.Forms.MainForm.ContextMenuColumnFontColor.Enabled = False
                        My.Forms.MainForm.ContextMenuColumnBackColor.Enabled = False
                        My.Forms.MainForm.ContextMenuColumnBorderColor.Enabled = False
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = False
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = False
                        ChannelGrid.ContextMenuStrip = My.Forms.MainForm.ContextMenuColumnStyle
                    Case "Level", "Restart", "Loop", "Pause", "Hold", "Jump", "Auto", "Range", "Fades", "Midi", "GPIO", "MTC"
                        My.Forms.MainForm.ContextMenuColumnFont.Enabled = False
                        My.Forms.MainForm.ContextMenuColumnFontColor.Enabled = False
                        My.Forms.MainForm.ContextMenuColumnBackColor.Enabled = True
                        My.Forms.MainForm.ContextMenuColumnBorderColor.Enabled = True
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = True
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = True
                        ChannelGrid.ContextMenuStrip = My.Forms.MainForm.ContextMenuColumnStyle
                    Case Else
                        My.Forms.MainForm.ContextMenuColumnFont.Enabled = True
                        My.Forms.MainForm.ContextMenuColumnFontColor.Enabled = True
                        My.Forms.MainForm.ContextMenuColumnBackColor.Enabled = True
                        My.Forms.MainForm.ContextMenuColumnBorderColor.Enabled = True
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = True
                        My.Forms.MainForm.ContextMenuResetColumnStyle.Enabled = True
                        ChannelGrid.ContextMenuStrip = My.Forms.MainForm.ContextMenuColumnStyle
                End Select
            ElseIf ChannelGrid.MouseRow > 0 Then
                If ChannelGrid.MouseRow <> SelectedChannel Then
                    ' Col is set before SelectChannel, so the newly selected channel keeps the
                    ' column that is under the pointer.
                    ChannelGrid.Col = ChannelGrid.MouseCol
                    Main.SelectChannel(CShort(ChannelGrid.MouseRow))
                End If
                ChannelGrid.ContextMenuStrip = My.Forms.MainForm.ContextMenuChannelGrid
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases button state for the current cell, then dispatches using SelectedChannel and the
    ''' column stored at press time rather than the row under the pointer.
    ''' </summary>
    Public Sub ChannelGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ChannelGrid_ButtonsUp(ChannelGrid.Row, ChannelGrid.Col)
            If Not Main.MouseInvalid Then
                FunctionDispatcherMouseUp(SelectedChannel, SelectedColumnName, SelectedColumnIndex)
            End If
        End If
    End Sub

    Public Sub ChannelGrid_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Dragging over the number column resets the rows below the new end and highlights start
        ' through end. For example, pressing on row 3 and dragging to row 6 resets rows 7 to 64
        ' and highlights rows 3 to 6; dragging above the start highlights nothing.
        If ChannelGrid.MouseCol = 0 And e.Button = MouseButtons.Left Then
            EditSelectionEnd = CShort(ChannelGrid.Row)
            For row As Integer = EditSelectionEnd + 1 To 64
                ChannelGrid.SetCellStyle(row, 0, "ChannelNumberStop")
            Next
            If EditSelectionEnd > EditSelectionStart Then
                For row As Integer = EditSelectionStart To EditSelectionEnd
                    ChannelGrid.SetCellStyle(row, 0, "ChannelSelection")
                Next
            End If
        End If
        ' The flag is cleared before the 64 soundlist refreshes, so later mouse moves skip them
        ' until the flag is raised again.
        If HostedListboxNeedsRefresh Then
            HostedListboxNeedsRefresh = False
            For index As Integer = 1 To 64
                lstSoundlistArray(index).Refresh()
            Next
        End If
    End Sub

    Public Sub ChannelGrid_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' Focus is taken only when no cell editor is open and MainForm is the active form, so
        ' hovering does not pull focus away from an edit in progress.
        If ChannelGrid.Editor Is Nothing AndAlso Form.ActiveForm Is My.Forms.MainForm Then
            ChannelGrid.Focus()
        End If
    End Sub

    Public Sub ChannelGrid_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Sub ChannelGrid_MouseEnterCell(ByVal sender As Object, ByVal e As RowColEventArgs)
        ' Entering any cell in row 0 or column 0 sets MouseInvalid, and leaving one clears it,
        ' which keeps dispatcher calls away from header and number cells.
        If e.Col = 0 Then
            Main.MouseInvalid = True
        End If
        If e.Row = 0 Then
            Main.MouseInvalid = True
        End If
    End Sub

    Public Sub ChannelGrid_MouseLeaveCell(ByVal sender As Object, ByVal e As RowColEventArgs)
        If e.Col = 0 Then
            Main.MouseInvalid = False
        End If
        If e.Row = 0 Then
            Main.MouseInvalid = False
        End If
    End Sub

    Public Sub ChannelGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Every key press is marked handled, so the grid does not act on typed characters.
        e.Handled = True
    End Sub

    Public Sub ChannelGrid_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
    End Sub

    Public Sub ChannelGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    End Sub

    Public Sub ChannelGrid_OwnerDrawCell(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)
        ' Any runtime error while drawing jumps to L0 and ends the handler, leaving e.Handled as
        ' it was at that point.
        On Error GoTo L0
        ' The bar width is the displayed column width scaled by GetCurrentPercentage, read as a
        ' percent. For example, width 200 at 25 percent gives 200/100*25-1 = 49 pixels. A gray
        ' fill is drawn, then a blue fill one pixel further in, then the cell content on top.
        If e.Col = ChannelGrid.Cols("Progress").Index And e.Row > 0 Then
            Dim progressRect As Rectangle = e.Bounds
            progressRect.Width = CInt(ChannelGrid.Cols(e.Col).WidthDisplay / 100 * My.Forms.MainForm.ADJS.GetCurrentPercentage(CShort(e.Row)) - 1)
            progressRect.Height = ChannelGrid.Rows(e.Row).HeightDisplay - 1
            e.DrawCell(DrawCellFlags.Background Or DrawCellFlags.Border)
            progressRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSlateGray, progressRect)
            progressRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSteelBlue, progressRect)
            e.DrawCell(DrawCellFlags.Content)
            e.Handled = True
        End If
        ' The cell is split into two stacked halves for the left and right VU values, each scaled
        ' against 32767. For example, width 120 and value 16384 give 120/32767*16384-1, about 59
        ' pixels. The right half is offset one pixel up so the halves share a line, and no content
        ' is drawn.
        If e.Col = ChannelGrid.Cols("Level").Index And e.Row > 0 Then
            Dim leftRect As Rectangle = e.Bounds
            Dim rightRect As Rectangle = e.Bounds
            leftRect.Width = CInt(ChannelGrid.Cols(e.Col).WidthDisplay / 32767 * FENNEVIA.ADJS_VU_LeftChannel(e.Row) - 1)
            leftRect.Height = CInt(leftRect.Height / 2)
            rightRect.Width = CInt(ChannelGrid.Cols(e.Col).WidthDisplay / 32767 * FENNEVIA.ADJS_VU_RightChannel(e.Row) - 1)
            rightRect.Height = leftRect.Height
            rightRect.Offset(0, leftRect.Height - 1)
            e.DrawCell(DrawCellFlags.Background Or DrawCellFlags.Border)
            leftRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSlateGray, leftRect)
            leftRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.MediumTurquoise, leftRect)
            rightRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.LightSlateGray, rightRect)
            rightRect.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.MediumTurquoise, rightRect)
            e.Handled = True
        End If
L0:
    End Sub

    Public Sub ChannelGrid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' On every repaint each hosted control is repositioned, so it stays aligned with its cell
        ' after the grid redraws.
        For Each hosted As HostedControl In HostedControlList
            hosted.UpdatePosition()
        Next
    End Sub

    Public Sub ChannelGrid_SetupEditor(ByVal sender As Object, ByVal e As RowColEventArgs)
        If e.Row > 0 Then
            ' Removing the handler before adding it keeps a single DrawItem subscription even when
            ' the same editor combo is set up again.
            If e.Col = ChannelGrid.Cols("Sound").Index Then
                Dim editorCombo As ComboBox = DirectCast(ChannelGrid.Editor, ComboBox)
                editorCombo.DrawMode = DrawMode.OwnerDrawFixed
                RemoveHandler editorCombo.DrawItem, AddressOf ComboBox_DrawItem
                AddHandler editorCombo.DrawItem, AddressOf ComboBox_DrawItem
            Else
                ' In other columns the editor may not be a ComboBox; the failed cast is caught and
                ' ignored.
                Try
                    DirectCast(ChannelGrid.Editor, ComboBox).DrawMode = DrawMode.Normal
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Public Sub ComboBox_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        ' A negative index means there is no item to draw.
        If e.Index < 0 Then
            Exit Sub
        End If
        Dim itemText As String = DirectCast(sender, ComboBox).Items(e.Index).ToString()
        ' ItemHeight follows the font height. Entries containing "(?)" are drawn in red with a
        ' temporary italic font that is disposed afterwards, and other entries use the item's
        ' foreground color.
        DirectCast(sender, ComboBox).ItemHeight = DirectCast(sender, ComboBox).Font.Height
        e.DrawBackground()
        If itemText.Contains("(?)") Then
            Dim italicFont As Font = Main.CreateFont(e.Font.Name, e.Font.Size, e.Font.Bold, True, e.Font.Strikeout)
            e.Graphics.DrawString(DirectCast(sender, ComboBox).Items(e.Index).ToString(), italicFont, Brushes.Red, e.Bounds)
            italicFont.Dispose()
        Else
            Using foreBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(DirectCast(sender, ComboBox).Items(e.Index).ToString(), e.Font, foreBrush, e.Bounds)
            End Using
        End If
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Routes a click by column name. File opens the sound dialog with arguments chosen by the
    ''' Preferences radio buttons and does nothing if neither is checked. The GPIO columns open
    ''' Preferences on its GPIO tab, and the range columns open AudioEditor in "Range" mode for the
    ''' selected channel. Preview and unlisted names do nothing.
    ''' </summary>
    Public Sub FunctionDispatcherMouseClick(ByVal channel As Short, ByVal column_name As String, ByVal column_index As Integer, ByVal mouse_x As Integer, ByVal mouse_y As Integer)
        Select Case column_name
            Case "File"
                If My.Forms.Preferences.rbtnLoadsOneSoundOnly.Checked Then
                    Main.OpenSoundWithDialog(channel, Main.SoundDirectory, False, True)
                ElseIf My.Forms.Preferences.rbtnAddsMultipleSoundsToSoundlist.Checked Then
                    Main.OpenSoundWithDialog(channel, Main.SoundDirectory, True, False)
                End If
            Case "Preview"
            Case "Time"
                My.Forms.LocateTime.Show()
            Case "GPIO In"
                My.Forms.Preferences.tabPreferences.SelectedTab = My.Forms.Preferences.tabGPIO
                My.Forms.Preferences.Show()
            Case "GPIO Out"
                My.Forms.Preferences.tabPreferences.SelectedTab = My.Forms.Preferences.tabGPIO
                My.Forms.Preferences.Show()
            Case "Range Start", "Range End"
                My.Forms.AudioEditor.ASE_LoadSoundFromSelectedChannel = True
                My.Forms.AudioEditor.ASE_EditorMode = "Range"
                My.Forms.AudioEditor.Show()
        End Select
    End Sub

End Module
