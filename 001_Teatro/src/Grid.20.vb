' Reads a saved channel grid layout from a text file, one value per line, and applies it to
' ChannelGrid and to the module's style objects. The file is read in a fixed order: column order
' with visibility and width, then grid height and frozen columns. After those come the global
' grid, alternate row, header and channel number styles, the selection and highlight colours, and
' one block per column style with its own use flag. Every block starts with a label line that is
' read and discarded, so a missing or extra line shifts every later value. The shared
' LayoutLoadFailed flag stays True unless every step succeeds, and any runtime error jumps
' straight to the cleanup that closes the file, ends the grid update and reports the failure.
Imports C1.Win.C1FlexGrid

Partial Module Grid


#Region "Open Channel Grid View File"

    'channel grid
    Public Sub Open_ChannelGridView_Format_4_4(ByVal filename As String)
        ' Any runtime error from here on jumps to L1, for example an unknown column name or a text
        ' line that will not convert to a Boolean, number or colour. The remaining lines are
        ' skipped, but properties already assigned before the error stay applied.
        On Error GoTo L1:
        ' Set to True before any work so that an error jump leaves it True; only the last
        ' statement before L1 clears it, after all reading and applying has finished.
        LayoutLoadFailed = True

        ' Opened read-only; an error here goes straight to L1 before the reader exists, which is
        ' why the cleanup checks both objects for Nothing.
        Dim myFile As New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim myReader As New System.IO.StreamReader(myFile)
        Dim myLine As String = ""
        ' Filled by VB's implicit conversion of a text line, so the file must hold values that
        ' convert to Boolean.
        Dim columnVisible As Boolean
        ' Column width as stored in the file, converted from text to Integer.
        Dim columnSize As Integer

        'get column display order, visibility, column width

        myReader.ReadLine()

        ' Suspends repainting while columns are moved and resized; the matching EndUpdate sits in
        ' the L1 cleanup so it runs after both success and error.
        ChannelGrid.BeginUpdate()

        ' Each pass places one column named in the file at display position i, and the file gives
        ' three lines per column: name, visibility, width. The bound is the grid's current column
        ' count, but the list can end earlier at a line starting with ~, and the special cases
        ' below advance i themselves.
        For i As Integer = 0 To ChannelGrid.Cols.Count - 1

            ' Column name as written in the file; it is also the key for every Cols lookup in this
            ' pass.
            myLine = myReader.ReadLine

            ' A line starting with ~ ends the column list. Jumping to L0 skips the ReadLine after
            ' the loop, because the marker has already been consumed here. If the loop reaches its
            ' bound without a marker, that later ReadLine consumes the next line instead, so
            ' either way exactly one line is consumed between the column list and the grid height.
            If Microsoft.VisualBasic.Left(myLine, 1) = "~" Then
                GoTo L0:
            End If

            ' Looks the column up by name; a name the grid does not have raises an error and
            ' aborts the whole load through L1.
            ChannelGrid.Cols(myLine).Move(i)

            ' The MIDI column is always placed right after Midi Out Channel, shown and set to
            ' width 45, whatever the file says. Incrementing i reserves that slot: if Midi Out
            ' Channel is moved to 10, MIDI goes to 11 and the next column read from the file lands
            ' at 12.
            If myLine = "Midi Out Channel" Then 'Me ready for V4.3
                i += 1
                ChannelGrid.Cols("MIDI").Move(i)
                ChannelGrid.Cols("MIDI").Visible = True
                ChannelGrid.Cols("MIDI").Width = 45
            End If

            ' Same fixed insertion as above, for the GPIO column right after GPIO Out.
            If myLine = "GPIO Out" Then 'Me ready for V4.3
                i += 1
                ChannelGrid.Cols("GPIO").Move(i)
                ChannelGrid.Cols("GPIO").Visible = True
                ChannelGrid.Cols("GPIO").Width = 45
            End If

            ' Same fixed insertion, for the MTC column right after MTC Stop.
            If myLine = "MTC Stop" Then 'Me ready for V4.3
                i += 1
                ChannelGrid.Cols("MTC").Move(i)
                ChannelGrid.Cols("MTC").Visible = True
                ChannelGrid.Cols("MTC").Width = 45
            End If

            ' The visibility and width lines always belong to the column named by myLine, never to
            ' an inserted MIDI, GPIO or MTC column.
            columnVisible = myReader.ReadLine
            ChannelGrid.Cols(myLine).Visible = columnVisible

            ' Text converted implicitly to Integer; a non-numeric line raises an error and ends
            ' the load at L1.
            columnSize = myReader.ReadLine
            ChannelGrid.Cols(myLine).Width = columnSize
        Next

        ' Consumes the single line between the column list and the grid height when the loop ran
        ' to its bound without meeting the ~ marker.
        myReader.ReadLine()
' Target of the ~ marker jump; from here both paths read the same sequence of lines.
L0:

        'get grid height
        Set_GridHeight(myReader.ReadLine)

        'get freeze columns
        myReader.ReadLine()
        ' The frozen-column value is kept in the shared ChannelGridFrozenColumns, applied to the
        ' grid by FreezeColums, and mirrored in the menu check marks so all three agree.
        ChannelGridFrozenColumns = myReader.ReadLine()
        FreezeColums(ChannelGridFrozenColumns)
        MainMenus.Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)


        'get GlobalGridStyle
        myReader.ReadLine()
        ' Each font is rebuilt from three lines: family name, size converted to Single, and style
        ' converted to the FontStyle enumeration. The same three locals are reused by every block
        ' below.
        Dim fontFamily As String = myReader.ReadLine
        Dim fontSize As Single = myReader.ReadLine
        Dim fontStyle As FontStyle = myReader.ReadLine
        GlobalGridStyle.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ' Colour lines are converted to an Integer ARGB value for Color.FromArgb; in this block
        ' they come in the order fore, back, border.
        GlobalGridStyle.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        GlobalGridStyle.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        GlobalGridStyle.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)


        'get GlobalGridAlternatingStyle
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ' The alternate row style uses the same seven-line layout as the global grid style above.
        GlobalGridAlternatingStyle.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        GlobalGridAlternatingStyle.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        GlobalGridAlternatingStyle.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        GlobalGridAlternatingStyle.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)


        'get GlobalColumnHeaderStyle
        myReader.ReadLine()
        ' The header block has only two colour lines, fore and back, with no border colour, so it
        ' is one line shorter than the grid style blocks.
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        GlobalColumnHeaderStyle.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        GlobalColumnHeaderStyle.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        GlobalColumnHeaderStyle.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)


        'get ChannelNumberStopStyle, ChannelNumberStopStyle, ChannelNumberStopStyle
        myReader.ReadLine()
        ' Only the stop style's font and colours come from the file here; the following styles
        ' receive the same Font object, and their colours are not read from this block.
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ChannelNumberStopStyle.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ChannelNumberStopStyle.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ChannelNumberStopStyle.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        'ChannelNumberPlayStyle
        ChannelNumberPlayStyle.Font = ChannelNumberStopStyle.Font
        'ChannelNumberPauseStyle
        ChannelNumberPauseStyle.Font = ChannelNumberStopStyle.Font
        'ChannelNumberEndStyle 
        ChannelNumberEndStyle.Font = ChannelNumberStopStyle.Font
        'ChannelSelectionStyle
        ChannelSelectionStyle.Font = ChannelNumberStopStyle.Font


        'get ChannelSelectionStyle backcolor
        myReader.ReadLine()
        ' Only the selection style's back colour is stored in the file; its font was just copied
        ' from the stop style.
        ChannelSelectionStyle.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)


        'get highlight backcolor
        myReader.ReadLine()
        ' Written directly to the grid's built-in Highlight style rather than to a module style
        ' object.
        ChannelGrid.Styles.Highlight.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine())


        ''ColumnStyle_Key
        myReader.ReadLine()
        ' From here on every column style block has the same eight-line layout: label, font
        ' family, size, style, fore colour, back colour, border colour and a use flag. The blocks
        ' must appear in exactly this order, since only the discarded label marks which style a
        ' block belongs to.
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Key.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Key.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Key.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Key.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ' The use flag is only stored here; this routine branches on none of these flags except
        ' the soundlist one below.
        LocalStyleUsed_Key = myReader.ReadLine

        'ColumnStyle_Info
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Info.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Info.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Info.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Info.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Info = myReader.ReadLine

        'ColumnStyle_Progress
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Progress.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Progress.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Progress.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Progress.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Progress = myReader.ReadLine

        'ColumnStyle_Level
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Level.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Level.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Level.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Level.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Level = myReader.ReadLine

        'ColumnStyle_Sound
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Sound.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Sound.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Sound.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Sound.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Sound = myReader.ReadLine

        'ColumnStyle_Soundlist
        myReader.ReadLine()
        fontFamily = myReader.ReadLine()
        fontSize = myReader.ReadLine()
        fontStyle = myReader.ReadLine()
        ' Kept in locals because the soundlist colours serve both the column style and,
        ' conditionally, the sound list controls.
        Dim soundlistFG As Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        Dim soundlistBG As Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ' Only the back and border colours go onto ColumnStyle_Soundlist; its font and fore colour
        ' are not set from this block.
        ColumnStyle_Soundlist.BackColor = soundlistBG
        ColumnStyle_Soundlist.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Soundlist = myReader.ReadLine()
        ' Unlike the other use flags, this one is acted on at once: when True the font and colours
        ' are pushed to the sound list controls, and when False those controls keep what they had.
        If LocalStyleUsed_Soundlist = True Then
            ' Elements 1 to 64 are updated, and element 0 of lstSoundlistArray is not touched.
            ' Each element gets its own new Font built from the same three values.
            For i As Int32 = 1 To 64
                lstSoundlistArray(i).Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
                lstSoundlistArray(i).ForeColor = soundlistFG
                lstSoundlistArray(i).BackColor = soundlistBG
            Next
        End If


        'ColumnStyle_Time
        myReader.ReadLine()
        ' Back to the standard eight-line column style block, which repeats unchanged through the
        ' last style.
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Time.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Time.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Time.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Time.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Time = myReader.ReadLine

        'ColumnStyle_Countdown
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Countdown.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Countdown.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Countdown.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Countdown.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Countdown = myReader.ReadLine

        'ColumnStyle_Length
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Length.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Length.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Length.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Length.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Length = myReader.ReadLine

        'ColumnStyle_Restart
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Restart.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Restart.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Restart.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Restart.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Restart = myReader.ReadLine

        'ColumnStyle_Loop
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Loop.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Loop.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Loop.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Loop.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Loop = myReader.ReadLine

        'ColumnStyle_Pause
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Pause.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Pause.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Pause.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Pause.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Pause = myReader.ReadLine

        'ColumnStyle_Hold
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Hold.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Hold.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Hold.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Hold.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Hold = myReader.ReadLine

        'ColumnStyle_Jump
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Jump.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Jump.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Jump.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Jump.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Jump = myReader.ReadLine

        'ColumnStyle_Auto
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Auto.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Auto.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Auto.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Auto.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Auto = myReader.ReadLine

        'ColumnStyle_RangeStart
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_RangeStart.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_RangeStart.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_RangeStart.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_RangeStart.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_RangeStart = myReader.ReadLine

        'ColumnStyle_RangeEnd
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_RangeEnd.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_RangeEnd.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_RangeEnd.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_RangeEnd.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_RangeEnd = myReader.ReadLine

        'ColumnStyle_Range
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Range.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Range.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Range.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Range.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Range = myReader.ReadLine

        'ColumnStyle_FadeIn
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_FadeIn.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_FadeIn.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeIn.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeIn.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_FadeIn = myReader.ReadLine

        'ColumnStyle_FadeInCurve
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_FadeInCurve.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_FadeInCurve.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeInCurve.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeInCurve.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_FadeInCurve = myReader.ReadLine

        'ColumnStyle_FadeOut
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_FadeOut.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_FadeOut.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeOut.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeOut.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_FadeOut = myReader.ReadLine

        'ColumnStyle_FadeOutCurve
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_FadeOutCurve.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_FadeOutCurve.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeOutCurve.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_FadeOutCurve.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_FadeOutCurve = myReader.ReadLine

        'ColumnStyle_Fades
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Fades.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Fades.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Fades.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Fades.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Fades = myReader.ReadLine

        'ColumnStyle_Output
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Output.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Output.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Output.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Output.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Output = myReader.ReadLine

        'ColumnStyle_Volume
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Volume.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Volume.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Volume.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Volume.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Volume = myReader.ReadLine

        'ColumnStyle_Pan
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Pan.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Pan.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Pan.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Pan.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Pan = myReader.ReadLine

        'ColumnStyle_Varispeed
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_Varispeed.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_Varispeed.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Varispeed.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_Varispeed.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_Varispeed = myReader.ReadLine

        'ColumnStyle_PlayGroup
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_PlayGroup.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_PlayGroup.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_PlayGroup.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_PlayGroup.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_PlayGroup = myReader.ReadLine

        'ColumnStyle_StopGroup
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_StopGroup.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_StopGroup.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_StopGroup.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_StopGroup.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_StopGroup = myReader.ReadLine

        'ColumnStyle_MidiIn
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MidiIn.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MidiIn.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiIn.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiIn.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_MidiIn = myReader.ReadLine

        'ColumnStyle_MidiInChannel
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MidiInChannel.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MidiInChannel.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiInChannel.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiInChannel.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_MidiInChannel = myReader.ReadLine

        'ColumnStyle_MidiOut 
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MidiOut.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MidiOut.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiOut.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiOut.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_MidiOut = myReader.ReadLine

        'ColumnStyle_MidiOutChannel
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MidiOutChannel.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MidiOutChannel.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiOutChannel.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MidiOutChannel.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_MidiOutChannel = myReader.ReadLine

        'ColumnStyle_GPIOIn
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_GPIOIn.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_GPIOIn.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_GPIOIn.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_GPIOIn.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_GPIOIn = myReader.ReadLine

        'ColumnStyle_GPIOOut 
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_GPIOOut.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_GPIOOut.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_GPIOOut.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_GPIOOut.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_GPIOOut = myReader.ReadLine

        'ColumnStyle_MTCStartTime  
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MTCStartTime.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MTCStartTime.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MTCStartTime.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MTCStartTime.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        LocalStyleUsed_MTCStartTime = myReader.ReadLine

        'ColumnStyle_MTCStopTime  
        myReader.ReadLine()
        fontFamily = myReader.ReadLine
        fontSize = myReader.ReadLine
        fontStyle = myReader.ReadLine
        ColumnStyle_MTCStopTime.Font = New System.Drawing.Font(fontFamily, fontSize, fontStyle)
        ColumnStyle_MTCStopTime.ForeColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MTCStopTime.BackColor = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ColumnStyle_MTCStopTime.Border.Color = System.Drawing.Color.FromArgb(myReader.ReadLine)
        ' Last block read; any lines after it in the file are ignored.
        LocalStyleUsed_MTCStopTime = myReader.ReadLine

        ' The values read above sit only in the style objects and variables until these routines
        ' apply them; they run only when the whole file was read without error.
        SetGlobalGridStyle()
        SetAllLocalStyles()
        SetGlobalColumnHeaderStyle()
        SetGlobalRowHeaderStyle()

        'select the current channel
        SetSoundlistSelection(SelectedChannel)
        ' Reached only when every read and apply step above succeeded.
        LayoutLoadFailed = False

' Cleanup shared by both paths: a successful load falls into it normally, and On Error sends any
' failure here.
L1:

        ' Closing the reader and then the stream releases the file handle, so the layout file can
        ' be opened again.
        If myReader IsNot Nothing Then myReader.Close()
        If myFile IsNot Nothing Then
            myFile.Close()
            myFile.Dispose()
        End If
        ' Pairs with BeginUpdate so the grid resumes painting and shows whatever was applied,
        ' including partial changes from a failed load.
        ChannelGrid.EndUpdate()
        ' The failure is reported only after the file is closed and the grid is repainting again.
        If LayoutLoadFailed Then Show_ChannelLayout_LoadError()

    End Sub

#End Region


End Module
