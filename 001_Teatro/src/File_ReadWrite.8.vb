' Restores the channel grid's saved look from a plain text layout file and saves it back through a
' dialog. The reader walks the file strictly line by line, in a fixed order: column order,
' visibility and width, then row height, frozen columns, and one font per header and per channel
' column. Each font goes into the matching grid cells through a grid style, or into the progress
' bar or sound list controls. It changes shared module state such as SfGrid_FixedColumns and the
' header styles as it goes. The save path asks for a target file, then hands the name to the 5.0
' writer and records where the layout came from.
Imports System.IO
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools

Partial Module File_ReadWrite


    ''' <summary>
    ''' Reads a layout file in format 5.0 and applies it to MainForm.SfGrid. Nothing in the file
    ''' says which setting a value belongs to; only its position does. So the file needs exactly 2
    ''' header lines, then 3 lines per grid column, then 2 lines for the row height, 2 for the
    ''' frozen columns, and 32 font blocks of 4 lines each. For a grid of 30 columns that is 2 + 90
    ''' + 2 + 2 + 128 = 224 lines. A missing or extra line shifts every value after it into the
    ''' wrong setting.
    ''' </summary>
    Public Sub Open_Channel_Grid_Layout_Format_5_0(ByVal filename As String)

        ' The wait cursor is put back to Default on both the success path and the ErrHandler path.
        Cursor.Current = Cursors.WaitCursor
        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 5.0 ...", "System")

        ' Any runtime error from here on jumps to ErrHandler. This includes a missing file, a line
        ' that will not convert to a number or a FontStyle, or reading past the end of the file.
        ' Settings applied before the error stay applied, so a bad file can leave the grid partly
        ' restored.
        On Error GoTo ErrHandler

        ' If opening fails, Chan_Fs and S_Chan_sr stay Nothing. The handler tests for that before
        ' closing them.
        Dim Chan_Fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
        Dim S_Chan_sr As New StreamReader(Chan_Fs)

        ' One scratch style is reused for every channel column block. Each block overwrites all
        ' three font properties before ChangeCells, so no font value carries over from the
        ' previous column.
        Dim Temp_Channel_GridStyle As New GridStyleInfo

        ' The label lines in the file are read into these variables and never checked. Only their
        ' presence matters, because it keeps the following values at the right position.
        Dim Channel_Layout_A As String
        Dim Channel_Layout_B As String


        Dim Cache_ColLayout As String
        Dim Cache_ColHidden As Boolean
        Dim Cache_ColSize As Integer
        Dim Cache_GridHeight As Integer

        Dim Font_Facename As String
        Dim Pointsize As Single
        Dim Font_Style As System.Drawing.FontStyle
        ' This flag records whether BeginUpdate ran, so the handler calls EndUpdate only to
        ' balance a real BeginUpdate. An error while opening the file therefore does not end an
        ' update that never started.
        Dim UpdateStarted As Boolean = False

        '-----------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Channel_Layout_B = S_Chan_sr.ReadLine
        '------------------------------------------------------------------------

        MainForm.SfGrid.BeginUpdate()
        ' BeginUpdate holds back repainting during the many moves and style changes below. It is
        ' paired with EndUpdate on both exit paths.
        UpdateStarted = True
        ' Position i is filled from the i-th column record in the file. The loop runs ColCount
        ' times, so the file must hold one record per current grid column. Each record is three
        ' lines: the tag that identifies the column, its hidden flag and its width.
        For i = 1 To MainForm.SfGrid.ColCount
            Cache_ColLayout = S_Chan_sr.ReadLine
            ' The String lines are converted to Boolean and Integer implicitly. A text that cannot
            ' be converted raises an error and goes to ErrHandler.
            Cache_ColHidden = S_Chan_sr.ReadLine
            Cache_ColSize = S_Chan_sr.ReadLine

            ' The column whose row-1 cell Tag matches the saved tag is searched across all
            ' columns. If no tag matches, the record's hidden flag and width are discarded and
            ' position i keeps whatever column is there. A column whose row-1 Tag is Nothing
            ' raises an error on ToString.
            For k = 1 To MainForm.SfGrid.ColCount
                If MainForm.SfGrid.Item(1, k).Tag.ToString() = Cache_ColLayout Then
                    ' The found column is moved to position i and then given its flags. Example:
                    ' tags A,B,C stored in the file as C,A,B. For i=1, C is found at k=3 and moved
                    ' to 1, giving C,A,B. For i=2 and i=3 the columns are already in place, so
                    ' they are moved onto themselves. Earlier positions are never disturbed,
                    ' because a match at k is always at or right of i unless tags repeat.
                    MainForm.SfGrid.Cols.MoveRange(k, 1, i)
                    MainForm.SfGrid.Cols.Hidden(i) = Cache_ColHidden
                    MainForm.SfGrid.Cols.Size(i) = Cache_ColSize
                End If
            Next
        Next
        '----------------

        Channel_Layout_A = S_Chan_sr.ReadLine
        ' One label line and then the row height. It is applied to the grid first and then copied
        ' to the trackbar, so the slider shows the loaded value.
        Cache_GridHeight = S_Chan_sr.ReadLine
        Set_Grid_Height(Cache_GridHeight)
        MainForm.SfTrackBar_GridRowHeight.Value = Cache_GridHeight

        '------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        ' SfGrid_FixedColumns is module-level state. It is stored first, then used to freeze the
        ' columns, and then used to tick the matching menu entry, so the menu and the grid agree.
        SfGrid_FixedColumns = S_Chan_sr.ReadLine
        Set_Fixed_Colums(SfGrid_FixedColumns)
        Menu_FreezeColumns_SetChecks(SfGrid_FixedColumns)

        '--------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        ' The point size is converted from text using the current culture's decimal separator. A
        ' file written under a different separator may fail to convert or give another size.
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        ' These change the shared column header style object itself, not a copy. The loaded font
        ' stays in SfGridColumnHeaderStyle after this call returns.
        SfGridColumnHeaderStyle.Font.Facename = Font_Facename
        SfGridColumnHeaderStyle.Font.Size = Pointsize
        SfGridColumnHeaderStyle.Font.FontStyle = Font_Style
        ' Row 0 from column 0 to ColCount covers the whole header row, including the corner cell.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, 0, MainForm.SfGrid.ColCount), SfGridColumnHeaderStyle)
        '-----------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        SfGridRowHeaderStyle.Font.Facename = Font_Facename
        SfGridRowHeaderStyle.Font.Size = Pointsize
        SfGridRowHeaderStyle.Font.FontStyle = Font_Style
        ' Column 0 from row 1 to RowCount covers the row headers but leaves the corner cell with
        ' the column header font.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, MainForm.SfGrid.RowCount, 0), SfGridRowHeaderStyle)
        '-------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        ' Each channel column block styles rows 1 to RowCount of one column, chosen by its SfG_
        ' column index. The blocks from here to the end must stay in the same order as the writer
        ' emits them.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Key, MainForm.SfGrid.RowCount, SfG_Key), Temp_Channel_GridStyle)
        '-------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Status, MainForm.SfGrid.RowCount, SfG_Status), Temp_Channel_GridStyle)
        ' Called only after ChangeCells, so the status cells are rebuilt with the font just
        ' applied.
        Update_Status_Cells_After_Font_Change()

        '---------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Info, MainForm.SfGrid.RowCount, SfG_Info), Temp_Channel_GridStyle)
        '--------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        ' The progress bar block does not go through the grid style. It builds a
        ' System.Drawing.Font from the same three values and hands it to Set_Progressbar_Font.
        Set_Progressbar_Font(New Font(Font_Facename, Pointsize, Font_Style))
        '--------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Sound, MainForm.SfGrid.RowCount, SfG_Sound), Temp_Channel_GridStyle)
        ' As with the status column, the sound cells are updated after the new font is in place.
        Update_Sound_Cells_After_Font_Change()
        '---------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        ' The sound list uses its own array of 64 hosted items instead of a cell style, so each
        ' item gets the font directly. This range is fixed at 64 rows, while the other columns use
        ' RowCount.
        For y = 1 To 64
            With SfGrid_SoundlistArray(y)
                ' A new Font object is created for each item, so no two list items share one Font
                ' instance.
                .Font = New Font(Temp_Channel_GridStyle.Font.Facename, Temp_Channel_GridStyle.Font.Size, Temp_Channel_GridStyle.Font.FontStyle)
            End With
        Next
        ' Runs after the common font is set, so the special fonts it defines are not overwritten
        ' by the loop above.
        Define_Special_HostedSoundlist_Fonts()
        ' Only rows 1 to 64 of the sound list column are redrawn, matching the 64 items just
        ' changed.
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

        '--------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Time, MainForm.SfGrid.RowCount, SfG_Time), Temp_Channel_GridStyle)
        '-----------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Countdown, MainForm.SfGrid.RowCount, SfG_Countdown), Temp_Channel_GridStyle)
        '-----------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Length, MainForm.SfGrid.RowCount, SfG_Length), Temp_Channel_GridStyle)
        '-------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeStart, MainForm.SfGrid.RowCount, SfG_RangeStart), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeEnd, MainForm.SfGrid.RowCount, SfG_RangeEnd), Temp_Channel_GridStyle)
        '----------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeIn, MainForm.SfGrid.RowCount, SfG_FadeIn), Temp_Channel_GridStyle)
        '-------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeInCurve, MainForm.SfGrid.RowCount, SfG_FadeInCurve), Temp_Channel_GridStyle)
        '---------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOut, MainForm.SfGrid.RowCount, SfG_FadeOut), Temp_Channel_GridStyle)
        '-------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOutCurve, MainForm.SfGrid.RowCount, SfG_FadeOutCurve), Temp_Channel_GridStyle)
        '---------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Output, MainForm.SfGrid.RowCount, SfG_Output), Temp_Channel_GridStyle)
        '--------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Surround, MainForm.SfGrid.RowCount, SfG_Surround), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Volume, MainForm.SfGrid.RowCount, SfG_Volume), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Pan, MainForm.SfGrid.RowCount, SfG_Pan), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        ' From Varispeed onward the remaining blocks follow the same four-line pattern for the
        ' group, MIDI, GPIO and MTC columns.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Varispeed, MainForm.SfGrid.RowCount, SfG_Varispeed), Temp_Channel_GridStyle)
        '===========================================================================================================================================================
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_PlayGroup, MainForm.SfGrid.RowCount, SfG_PlayGroup), Temp_Channel_GridStyle)
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_StopGroup, MainForm.SfGrid.RowCount, SfG_StopGroup), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiIn, MainForm.SfGrid.RowCount, SfG_MidiIn), Temp_Channel_GridStyle)
        '-----------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiInChannel, MainForm.SfGrid.RowCount, SfG_MidiInChannel), Temp_Channel_GridStyle)
        '---------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOut, MainForm.SfGrid.RowCount, SfG_MidiOut), Temp_Channel_GridStyle)
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOutChannel, MainForm.SfGrid.RowCount, SfG_MidiOutChannel), Temp_Channel_GridStyle)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOIn, MainForm.SfGrid.RowCount, SfG_GPIOIn), Temp_Channel_GridStyle)
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOOut, MainForm.SfGrid.RowCount, SfG_GPIOOut), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStart, MainForm.SfGrid.RowCount, SfG_MTCStart), Temp_Channel_GridStyle)
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        Channel_Layout_A = S_Chan_sr.ReadLine
        Font_Facename = S_Chan_sr.ReadLine
        Pointsize = S_Chan_sr.ReadLine
        Font_Style = S_Chan_sr.ReadLine
        Temp_Channel_GridStyle.Font.Facename = Font_Facename
        Temp_Channel_GridStyle.Font.Size = Pointsize
        Temp_Channel_GridStyle.Font.FontStyle = Font_Style
        ' This is the last of the 32 font blocks. Any lines after it in the file are not read.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStop, MainForm.SfGrid.RowCount, SfG_MTCStop), Temp_Channel_GridStyle)
        '================================================================================================================================================================

        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 5.0 - Successful!", "System")
        ' The reader and the stream are closed before EndUpdate, so the file is released before
        ' the repaint.
        S_Chan_sr.Close()
        Chan_Fs.Close()
        Chan_Fs.Dispose()
        ' EndUpdate resumes painting and Refresh redraws the whole grid once with all loaded
        ' settings.
        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

        Cursor.Current = Cursors.Default
        ' Exit Sub keeps the success path from falling through into ErrHandler and logging an
        ' error.
        Exit Sub

' The error path releases whatever was opened and ends any update that started. It redraws the
' grid so the settings applied before the failure become visible, then logs the failure. The error
' is not passed on to the caller.
ErrHandler:
        ' The reader wraps the stream. Both are checked against Nothing because the failure may
        ' have happened while opening the file.
        If S_Chan_sr IsNot Nothing Then S_Chan_sr.Close()
        If Chan_Fs IsNot Nothing Then
            Chan_Fs.Close()
            Chan_Fs.Dispose()
        End If
        ' Only the flag decides whether EndUpdate is called, which keeps BeginUpdate and EndUpdate
        ' paired on every path.
        If UpdateStarted Then MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()

        Cursor.Current = Cursors.Default
        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 5.0 - Error!", "System")

    End Sub


#Region " Save_ChannelGrid_Layout "

    ''' <summary>
    ''' Asks the user for a target file, saves the layout there, and records the folder and the file
    ''' name for later use. Nothing is saved or recorded if the dialog is cancelled or the
    ''' DeleteFile check fails.
    ''' </summary>
    Public Sub Save_ChannelGrid_Layout_Dialog()

        SaveFileDialog.InitialDirectory = ChannelLayoutDirectory
        ' Clearing FileName keeps a name from an earlier use of the shared dialog from being
        ' offered again.
        SaveFileDialog.FileName = ""
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.AddExtension = True
        ' With AddExtension set, a name typed without an extension gets .tvw added.
        SaveFileDialog.DefaultExt = "tvw"

        ' Any UILanguage value other than "english" gets the German title and filter.
        If UILanguage = "english" Then
            SaveFileDialog.Title = "Save Channel Layout File..."
            SaveFileDialog.Filter = "Channel Layout Files (*.tvw)|*.tvw|All files (*.*)|*.*"
        Else
            SaveFileDialog.Title = "Kanal Ansicht Datei speichern..."
            SaveFileDialog.Filter = "Kanal Layout Dateien (*.tvw)|*.tvw|Alle Dateien (*.*)|*.*"
        End If

        ' FilterIndex counts from 1, so this selects the .tvw entry of the filter.
        SaveFileDialog.FilterIndex = 1

        Dim result As DialogResult
        ' VisualStyler_CommonDialogs is switched off just before the dialog opens and back on
        ' right after it closes, for every outcome.
        VisualStyler_CommonDialogs(False)
        result = SaveFileDialog.ShowDialog()
        VisualStyler_CommonDialogs(True)

        ' Cancel or any other result than OK leaves the directory and LoadedLayoutFile unchanged.
        If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        Dim FileName As String = SaveFileDialog.FileName

        ' The save goes ahead only when DeleteFile returns True for the chosen name. Overwriting
        ' was already confirmed in the dialog through OverwritePrompt.
        If DeleteFile(FileName, False) = False Then Exit Sub

        Save_ChannelGrid_Layout(FileName)
        ' The folder and the loaded file name are recorded only after the save call returns. The
        ' next dialog then opens in this folder, and LoadedLayoutFile points at the file just
        ' written.
        ChannelLayoutDirectory = ExtractPathname(FileName)
        LoadedLayoutFile = FileName

    End Sub

    ''' <summary>
    ''' This is the single save entry point used by the dialog. It always writes the 5.0 format,
    ''' which is the format Open_Channel_Grid_Layout_Format_5_0 reads.
    ''' </summary>
    Public Sub Save_ChannelGrid_Layout(ByVal filename As String)
        Save_Channel_Grid_Layout_Format_5_0(filename)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_0(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_1(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_2(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_3(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_4(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_5(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridLayout_Format_4_6(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGrid_Layout_Format_4_7(ByVal filename As String)
    End Sub

#End Region

End Module
