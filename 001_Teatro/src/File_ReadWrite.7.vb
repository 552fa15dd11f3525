Imports System.Drawing
Imports Syncfusion.Windows.Forms.Grid
Imports System.IO


Partial Module File_ReadWrite


    ''' <summary>
    ''' Applies a format 4.7 layout file to MainForm.SfGrid. The file is read strictly by position:
    ''' every ReadLine consumes one line, including the fill and colour lines that are thrown away,
    ''' so adding or removing a single read shifts every later field onto the wrong setting.
    ''' </summary>
    Public Sub Open_Channel_Grid_Layout_Format_4_7(ByVal filename As String)

        Cursor.Current = Cursors.WaitCursor
        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 4.7 ...", "System")

        ' Any runtime error from here on, such as a bad number, a missing file or a failed
        ' conversion, jumps to Open_Error. Settings already applied before the error stay applied;
        ' nothing is rolled back.
        On Error GoTo Open_Error

        Dim FS As New FileStream(filename, FileMode.Open, FileAccess.Read)
        Dim RS As New StreamReader(FS)
        Dim sf As New GridStyleInfo

        Dim ColName As String = ""
        Dim Visible As Boolean = True
        Dim Width As Integer
        Dim Cnt As Integer
        Dim ControlHeight As Integer
        Dim ControlFacename As String
        Dim ControlFSize As Single
        Dim ControlFStyle As FontStyle
        Dim UpdateStarted As Boolean = False

        ' The four header lines are only skipped, not checked, so the caller must already have
        ' chosen this reader for a 4.7 file.
        RS.ReadLine() 'format version 
        RS.ReadLine() 'adm version
        RS.ReadLine() 'file type
        RS.ReadLine() 'fill line
        ' Every exit path must reach EndUpdate, on both the success and the error path, or the
        ' grid stays frozen.
        MainForm.SfGrid.BeginUpdate()
        UpdateStarted = True

        ' Reads exactly 51 triplets of name, visible and width. The Nth triplet decides which
        ' column ends up at position N.
        Cnt = 1
        Do
            ColName = RS.ReadLine()
            ' The text must convert with CBool, for example "True" or "False". Anything else
            ' raises an error and goes to Open_Error.
            Visible = CBool(RS.ReadLine())
            Width = CInt(RS.ReadLine())

            ' Maps saved names onto the current column tags, for example "Varispeed" becomes
            ' "Vari" and "Midi In" becomes "MIDI In". Replace is case-sensitive here, so "midi" is
            ' left unchanged.
            If ColName = "Varispeed" Then ColName = "Vari"
            If ColName.Contains("Midi") Then ColName = Replace(ColName, "Midi", "MIDI")

            ' Columns are compared by the Tag of row 1, not by the header text. Column 0 is the
            ' row header and is never moved.
            For n As Integer = 1 To MainForm.SfGrid.ColCount
                If MainForm.SfGrid.Item(1, n).Tag.ToString = ColName Then
                    ' Moves the matched column to slot Cnt. Hidden and Size must come after the
                    ' move because they address the new position Cnt, not n.
                    MainForm.SfGrid.Cols.MoveRange(n, 1, Cnt)
                    MainForm.SfGrid.Cols.Hidden(Cnt) = Not Visible
                    MainForm.SfGrid.Cols.Size(Cnt) = Width
                End If
            Next

            ' Cnt advances even when no column matched. An unknown name therefore leaves slot Cnt
            ' with whatever column already sits there.
            Cnt += 1
        Loop While Cnt <= 51

        ' Each setting block is a label line followed by its value.
        RS.ReadLine() 'row height
        ControlHeight = CInt(RS.ReadLine)
        ' Row height has a floor of 24, so a saved 18 becomes 24. The clamped value is what both
        ' the grid and the trackbar receive.
        If ControlHeight < 24 Then ControlHeight = 24
        Set_Grid_Height(ControlHeight)
        MainForm.SfTrackBar_GridRowHeight.Value = ControlHeight

        RS.ReadLine() 'fixed columns
        ' Kept in the module-level SfGrid_FixedColumns so that the freeze and the menu check marks
        ' come from the same value.
        SfGrid_FixedColumns = CInt(RS.ReadLine)
        Set_Fixed_Colums(SfGrid_FixedColumns)
        Menu_FreezeColumns_SetChecks(SfGrid_FixedColumns)

        ' Colour lines are consumed but not applied; this reader restores fonts only.
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'item grid column color
        RS.ReadLine() 'soundlist grid column color
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'item grid column color
        RS.ReadLine() 'soundlist grid column color
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'column header font and color
        ControlFacename = RS.ReadLine()
        ' The size text is converted to Single with the current culture's decimal separator.
        ControlFSize = RS.ReadLine()
        ' The style is stored as the numeric FontStyle value, for example "0" for Regular and "3"
        ' for Bold plus Italic. A style name such as "Bold" does not convert and raises an error.
        ControlFStyle = RS.ReadLine()
        SfGridSetup.SfGridColumnHeaderStyle.Font.Facename = ControlFacename
        SfGridSetup.SfGridColumnHeaderStyle.Font.Size = ControlFSize
        SfGridSetup.SfGridColumnHeaderStyle.Font.FontStyle = ControlFStyle
        ' Row 0 from column 0 to ColCount, so the corner cell is included.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(0, 0, 0, MainForm.SfGrid.ColCount), SfGridSetup.SfGridColumnHeaderStyle)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'row header font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        SfGridSetup.SfGridRowHeaderStyle.Font.Facename = ControlFacename
        SfGridSetup.SfGridRowHeaderStyle.Font.Size = ControlFSize
        SfGridSetup.SfGridRowHeaderStyle.Font.FontStyle = ControlFStyle
        ' Column 0 from row 1 to RowCount; the column-header row is left as set above.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, MainForm.SfGrid.RowCount, 0), SfGridSetup.SfGridRowHeaderStyle)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        RS.ReadLine() 'fill line

        'key font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        ' sf is one GridStyleInfo reused for every column. Facename, Size and FontStyle are all
        ' overwritten before each ChangeCells, so no font value carries over from the previous
        ' column.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Key, MainForm.SfGrid.RowCount, SfG_Key), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'status font and color
        sf.Font.Facename = "Segoe UI"
        sf.Font.Size = 9
        sf.Font.FontStyle = FontStyle.Regular
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Status, MainForm.SfGrid.RowCount, SfG_Status), sf)
        ' Runs after ChangeCells so it sees the status font just set.
        Update_Status_Cells_After_Font_Change()

        RS.ReadLine() 'fill line
        'info columns
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Info, MainForm.SfGrid.RowCount, SfG_Info), sf)

        ' The five progress bar colour lines are skipped; only the font after them is used.
        RS.ReadLine() 'progressbar ... .left
        RS.ReadLine() 'progressbar ... .right
        RS.ReadLine() 'progressbar ... .right big
        RS.ReadLine() 'progressbar ... .foreground
        RS.ReadLine() 'progressbar ... .background
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        ' A new Font is built from the three values. An unknown face name is handled by
        ' System.Drawing.Font, not by this reader.
        SfGridSetup.Set_Progressbar_Font(New Font(ControlFacename, ControlFSize, ControlFStyle))

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'sound font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Sound, MainForm.SfGrid.RowCount, SfG_Sound), sf)
        ' Runs after ChangeCells so it sees the sound font just set.
        Update_Sound_Cells_After_Font_Change()

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'soundlist font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        ' The soundlist font is not applied with ChangeCells. It goes to each entry of
        ' SfGrid_SoundlistArray further down.
        sf.Font.FontStyle = ControlFStyle

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        ' Indices 1 to 64 are used, so the array must have an upper bound of at least 64. Each
        ' entry gets its own Font instance rather than a shared one.
        For n As Integer = 1 To 64
            With SfGrid_SoundlistArray(n)
                .Font = New Font(sf.Font.Facename, sf.Font.Size, sf.Font.FontStyle)
            End With
        Next

        ' Called after the base fonts are assigned, so whatever it sets is not overwritten by the
        ' loop above.
        Define_Special_HostedSoundlist_Fonts()

        ' Only rows 1 to 64 of the soundlist column are repainted, matching the 64 array entries.
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

        RS.ReadLine() 'fill line

        'time font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Time, MainForm.SfGrid.RowCount, SfG_Time), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'countdown font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Countdown, MainForm.SfGrid.RowCount, SfG_Countdown), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'length font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Length, MainForm.SfGrid.RowCount, SfG_Length), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'max font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        ' The block labelled max is applied to the SfG_RangeStart column, and the min block below
        ' to SfG_RangeEnd.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeStart, MainForm.SfGrid.RowCount, SfG_RangeStart), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'min font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_RangeEnd, MainForm.SfGrid.RowCount, SfG_RangeEnd), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() '0 db line  
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'fade in font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeIn, MainForm.SfGrid.RowCount, SfG_FadeIn), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'fade in curve font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeInCurve, MainForm.SfGrid.RowCount, SfG_FadeInCurve), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'fade out font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOut, MainForm.SfGrid.RowCount, SfG_FadeOut), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'fade out curve font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_FadeOutCurve, MainForm.SfGrid.RowCount, SfG_FadeOutCurve), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'output font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Output, MainForm.SfGrid.RowCount, SfG_Output), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'surround font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Surround, MainForm.SfGrid.RowCount, SfG_Surround), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'volume font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Volume, MainForm.SfGrid.RowCount, SfG_Volume), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'pan font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle

        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Pan, MainForm.SfGrid.RowCount, SfG_Pan), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'varispeed font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_Varispeed, MainForm.SfGrid.RowCount, SfG_Varispeed), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        'playgroup font and color
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_PlayGroup, MainForm.SfGrid.RowCount, SfG_PlayGroup), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ' From here on the blocks have no label. The column each one sets is given only by the
        ' ChangeCells that follows it, so the order here must match the order the file was written
        ' in.
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_StopGroup, MainForm.SfGrid.RowCount, SfG_StopGroup), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiIn, MainForm.SfGrid.RowCount, SfG_MidiIn), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiInChannel, MainForm.SfGrid.RowCount, SfG_MidiInChannel), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOut, MainForm.SfGrid.RowCount, SfG_MidiOut), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MidiOutChannel, MainForm.SfGrid.RowCount, SfG_MidiOutChannel), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOIn, MainForm.SfGrid.RowCount, SfG_GPIOIn), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_GPIOOut, MainForm.SfGrid.RowCount, SfG_GPIOOut), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStart, MainForm.SfGrid.RowCount, SfG_MTCStart), sf)

        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        ControlFacename = RS.ReadLine()
        ControlFSize = RS.ReadLine()
        ControlFStyle = RS.ReadLine()
        sf.Font.Facename = ControlFacename
        sf.Font.Size = ControlFSize
        sf.Font.FontStyle = ControlFStyle
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, SfG_MTCStop, MainForm.SfGrid.RowCount, SfG_MTCStop), sf)

        ' These trailing lines are read although nothing follows them. ReadLine past the end of
        ' the file returns Nothing without an error, so a file missing only these lines still
        ' reports success.
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line
        RS.ReadLine() 'fill line

        ' Logged before the file is closed and before EndUpdate runs.
        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 4.7 - Successful!", "System")
        ' Closing the reader also closes FS. The extra Close and Dispose on an already closed
        ' FileStream raise no error.
        RS.Close()
        FS.Close()
        FS.Dispose()

        ' EndUpdate followed by Refresh repaints once, after all moves and style changes have been
        ' batched.
        MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()
        Cursor.Current = Cursors.Default

        Exit Sub

' Only a generic error line is logged; the error text itself is not recorded.
Open_Error:
        If RS IsNot Nothing Then RS.Close()
        If FS IsNot Nothing Then
            FS.Close()
            FS.Dispose()
        End If

        ' Same grid and cursor restore as the success path, so the UI is usable after a failed
        ' load.
        If UpdateStarted Then MainForm.SfGrid.EndUpdate()
        MainForm.SfGrid.Refresh()
        Cursor.Current = Cursors.Default

        SystemMessages.AddSystemMessage("Reading Channel Grid Layout Version 4.7 - Error!", "System")
    End Sub


End Module
