' Restores the channel grid's saved layout and look from a plain text file, one value per line,
' read strictly in order. The file lists the columns first: each one's position, visibility and
' width. Then come the grid height and the number of frozen columns. After that come font and
' colour blocks for the grid as a whole, the headers, selection and focus, and then one block for
' each column style. Values are only stored while reading, and the Set* helpers apply them at the
' end. Grid repainting is suspended for the whole load and is always resumed in the Finally block.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Grid

    ''' <summary>
    ''' Reads the file from top to bottom with no lookups by key, so every line must sit exactly
    ''' where this code expects it. No Catch is present, so any parse or file error goes up to the
    ''' caller. Settings applied before the failing line stay in place.
    ''' </summary>
    Public Sub Open_ChannelGridView_Format_4_3(ByVal filename As String)

        ' FileMode.Open requires the file to already exist and throws FileNotFoundException
        ' otherwise. Read access is enough because nothing is written back.
        Dim aFileStream As New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' Uses the StreamReader default encoding, which detects a byte order mark if one is
        ' present.
        Dim aStreamReader As New System.IO.StreamReader(aFileStream)
        Dim colname As String = ""
        ' Declared Boolean but filled from a string line below; Option Strict Off allows that
        ' implicit conversion.
        Dim visible As Boolean
        Dim width As Integer
        Dim fontname As String
        Dim size As Single
        ' FontStyle is a flags enum, so one stored number can combine several styles.
        Dim style As System.Drawing.FontStyle

        ' The first line is skipped without being checked, so a file in another layout is not
        ' rejected here and is simply read out of step.
        aStreamReader.ReadLine() 'ChannelGrid_Marker

        ' Suspends grid painting so the many moves and style changes do not each trigger a redraw.
        ' The matching EndUpdate is in Finally, so painting resumes even when a conversion throws.
        ChannelGrid.BeginUpdate()
        Try
        ' Each column record is three lines: name, visibility, width. The loop index is the target
        ' position for the named column. The upper bound is taken once, when the loop is entered.
        For i As Integer = 0 To ChannelGrid.Cols.Count - 1
            colname = aStreamReader.ReadLine()
            ' A line starting with "~" ends the column list early. The jump skips the marker read
            ' after the loop, because this line was that marker. Example: five columns then "~" on
            ' a 30-column grid leaves the loop at i = 5, and the next read is the grid height.
            If Microsoft.VisualBasic.Left(colname, 1) = "~" Then GoTo ColumnsDone 'End of columns
            ' Places the named column at index i, so the file order becomes the on-screen order.
            ChannelGrid.Cols(colname).Move(i)

            ' Soundlist is never listed in the file. It always goes directly after Sound, is made
            ' visible and gets width 250. Bumping i reserves that slot. Example: Sound at i = 4
            ' puts Soundlist at 5, and Next then moves to 6 for the next column from the file.
            If colname = "Sound" Then
                ' VB lets the body change a For variable; Next then adds 1 to the changed value,
                ' so one companion column uses up one iteration.
                i += 1
                ChannelGrid.Cols("Soundlist").Move(i)
                ChannelGrid.Cols("Soundlist").Visible = True
                ChannelGrid.Cols("Soundlist").Width = 250
            End If
            ' Same companion rule: MIDI follows "Midi Out Channel", made visible at width 45 and
            ' not read from the file.
            If colname = "Midi Out Channel" Then
                i += 1
                ChannelGrid.Cols("MIDI").Move(i)
                ChannelGrid.Cols("MIDI").Visible = True
                ChannelGrid.Cols("MIDI").Width = 45
            End If
            ' GPIO follows "GPIO Out" the same way, made visible at width 45.
            If colname = "GPIO Out" Then
                i += 1
                ChannelGrid.Cols("GPIO").Move(i)
                ChannelGrid.Cols("GPIO").Visible = True
                ChannelGrid.Cols("GPIO").Width = 45
            End If
            ' MTC follows "MTC Stop" the same way, made visible at width 45.
            If colname = "MTC Stop" Then
                i += 1
                ChannelGrid.Cols("MTC").Move(i)
                ChannelGrid.Cols("MTC").Visible = True
                ChannelGrid.Cols("MTC").Width = 45
            End If

            ' These visibility and width values apply to the listed column, not to any companion
            ' just inserted. The text is expected to be "True" or "False" (numeric text also
            ' converts), and other text throws InvalidCastException.
            visible = aStreamReader.ReadLine
            ChannelGrid.Cols(colname).Visible = visible
            ' The width must be integer text; a misaligned line, such as a column name, throws
            ' here.
            width = CInt(aStreamReader.ReadLine())
            ChannelGrid.Cols(colname).Width = width
        Next
        ' Reached only when the loop runs to its end without seeing "~". It consumes that marker
        ' so both paths reach the label with the grid height as the next line.
        aStreamReader.ReadLine() 'Marker '~'
' Both exits of the column loop arrive here with the reader on the grid height line.
ColumnsDone:
        ' The height is parsed as an integer and passed on; Set_GridHeight decides how to use it.
        Set_GridHeight(CInt(aStreamReader.ReadLine()))
        aStreamReader.ReadLine() 'Marker #
        ' CByte limits the value to 0 through 255, and anything outside throws OverflowException.
        ' The shared field is set first, so the freeze and the menu below use the same number.
        ChannelGridFrozenColumns = CByte(aStreamReader.ReadLine())
        ' The freeze is applied before the menu is updated, so the checked item matches the state
        ' just set.
        FreezeColums(ChannelGridFrozenColumns)
        MainMenus.Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)
        aStreamReader.ReadLine() 'Marker $
        'Global Style
        'Fonts and Colors
        fontname = aStreamReader.ReadLine()
        ' Each style block is read in the same order: font name, size, style, fore colour, back
        ' colour and, where present, border colour. The size is a Single parsed with the current
        ' culture's decimal separator, so "9.75" needs a culture that uses a point.
        size = CSng(aStreamReader.ReadLine())
        ' The style is stored as its numeric value: 0 Regular, 1 Bold, 2 Italic, 4 Underline, 8
        ' Strikeout. Example: "3" gives Bold plus Italic. Text such as "Bold" does not convert.
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ' A new Font object is built from the three values. An unknown family name makes GDI+ fall
        ' back to a default family rather than throw.
        GlobalGridStyle.Font = New System.Drawing.Font(fontname, size, style)
        ' FromArgb takes the packed 32-bit value with alpha in the top byte. Example: -16777216 is
        ' &HFF000000, opaque black, and -1 is opaque white. A stored 0 gives a fully transparent
        ' colour.
        GlobalGridStyle.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        GlobalGridStyle.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        GlobalGridStyle.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'Alternating
        aStreamReader.ReadLine() 'Marker 
        ' The alternating-row block repeats the global block's layout exactly: marker, font
        ' triple, three colours.
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        GlobalGridAlternatingStyle.Font = New System.Drawing.Font(fontname, size, style)
        GlobalGridAlternatingStyle.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        GlobalGridAlternatingStyle.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        GlobalGridAlternatingStyle.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'ColumnHeader
        aStreamReader.ReadLine() 'Marker 
        ' The column header block has no border colour, so it is one line shorter than the two
        ' blocks before it. Adding or removing a field in any block shifts every later read.
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        GlobalColumnHeaderStyle.Font = New System.Drawing.Font(fontname, size, style)
        GlobalColumnHeaderStyle.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        GlobalColumnHeaderStyle.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'RowHeader
        aStreamReader.ReadLine() 'Marker 
        ' The row header values go into ChannelNumberStopStyle, in the same six-line layout as the
        ' column header.
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ChannelNumberStopStyle.Font = New System.Drawing.Font(fontname, size, style)
        ChannelNumberStopStyle.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ChannelNumberStopStyle.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'Selection
        aStreamReader.ReadLine() 'Marker '
        ' Selection stores only a back colour, a single line after its marker.
        ChannelSelectionStyle.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'Focus
        aStreamReader.ReadLine() 'Marker '
        ' The focus colour goes straight into the grid's own Highlight style rather than into a
        ' module style, so no helper at the end needs to apply it.
        ChannelGrid.Styles.Highlight.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        'Column Styles
        aStreamReader.ReadLine() 'Marker '
        'Key
        fontname = aStreamReader.ReadLine()
        ' The Key block starts right after the column styles marker with no marker of its own.
        ' Every later column block is eight lines: marker, font triple, three colours and a flag.
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Key.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Key.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Key.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Key.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' The flag tells whether this column keeps its own style. It accepts "True"/"False" or
        ' numeric text, where "0" is False and any other number is True.
        LocalStyleUsed_Key = CBool(aStreamReader.ReadLine())
        'Info
        aStreamReader.ReadLine() 'Marker '
        ' The column blocks carry no names, so their order alone decides which style each block
        ' fills. Reordering here without matching the file moves every style into the wrong
        ' column.
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Info.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Info.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Info.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Info.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Info = CBool(aStreamReader.ReadLine())
        'Progress
        aStreamReader.ReadLine() 'Marker '
        ' Each block uses the same local variables, so nothing from the previous block carries
        ' over except by being read again.
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Progress.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Progress.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Progress.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Progress.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Progress = CBool(aStreamReader.ReadLine())
        'Level
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Level.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Level.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Level.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Level.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Level = CBool(aStreamReader.ReadLine())
        'Sound
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Sound.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Sound.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Sound.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Sound.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' A block that is one line short shifts every later value down one line. Usually a font
        ' name then reaches CSng and throws InvalidCastException.
        LocalStyleUsed_Sound = CBool(aStreamReader.ReadLine())
        'Time
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Time.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Time.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Time.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Time.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Time = CBool(aStreamReader.ReadLine())
        'Countdown
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Countdown.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Countdown.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Countdown.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Countdown.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Countdown = CBool(aStreamReader.ReadLine())
        'Length
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Length.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Length.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Length.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Length.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' Each style object only receives values here; nothing is shown differently until the
        ' calls after the last block.
        LocalStyleUsed_Length = CBool(aStreamReader.ReadLine())
        'Restart
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Restart.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Restart.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Restart.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Restart.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Restart = CBool(aStreamReader.ReadLine())
        'Loop
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Loop.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Loop.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Loop.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Loop.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Loop = CBool(aStreamReader.ReadLine())
        'Pause
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Pause.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Pause.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Pause.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Pause.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Pause = CBool(aStreamReader.ReadLine())
        'Hold
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Hold.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Hold.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Hold.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Hold.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' Fonts are rebuilt from scratch for every block, even when two blocks store identical
        ' values.
        LocalStyleUsed_Hold = CBool(aStreamReader.ReadLine())
        'Jump
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Jump.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Jump.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Jump.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Jump.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Jump = CBool(aStreamReader.ReadLine())
        'Auto
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Auto.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Auto.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Auto.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Auto.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Auto = CBool(aStreamReader.ReadLine())
        'RangeStart
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_RangeStart.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_RangeStart.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_RangeStart.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_RangeStart.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_RangeStart = CBool(aStreamReader.ReadLine())
        'RangeEnd
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_RangeEnd.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_RangeEnd.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_RangeEnd.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_RangeEnd.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_RangeEnd = CBool(aStreamReader.ReadLine())
        'Range
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Range.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Range.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Range.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Range.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Range = CBool(aStreamReader.ReadLine())
        'FadeIn
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_FadeIn.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_FadeIn.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeIn.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeIn.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' The curve blocks have the same eight-line shape as the fade blocks; only the target
        ' style and flag differ.
        LocalStyleUsed_FadeIn = CBool(aStreamReader.ReadLine())
        'FadeInCurve
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_FadeInCurve.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_FadeInCurve.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeInCurve.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeInCurve.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_FadeInCurve = CBool(aStreamReader.ReadLine())
        'FadeOut
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_FadeOut.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_FadeOut.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeOut.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeOut.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_FadeOut = CBool(aStreamReader.ReadLine())
        'FadeOutCurve
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_FadeOutCurve.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_FadeOutCurve.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeOutCurve.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_FadeOutCurve.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_FadeOutCurve = CBool(aStreamReader.ReadLine())
        'Fades
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Fades.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Fades.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Fades.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Fades.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Fades = CBool(aStreamReader.ReadLine())
        'Output
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Output.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Output.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Output.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Output.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' A wrong colour number is not caught. Any integer is a valid ARGB value, so a misread
        ' line shows up as an odd colour rather than an error.
        LocalStyleUsed_Output = CBool(aStreamReader.ReadLine())
        'Volume
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Volume.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Volume.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Volume.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Volume.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Volume = CBool(aStreamReader.ReadLine())
        'Pan
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Pan.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Pan.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Pan.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Pan.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Pan = CBool(aStreamReader.ReadLine())
        'Varispeed
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_Varispeed.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_Varispeed.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Varispeed.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_Varispeed.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_Varispeed = CBool(aStreamReader.ReadLine())
        'PlayGroup
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_PlayGroup.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_PlayGroup.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_PlayGroup.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_PlayGroup.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_PlayGroup = CBool(aStreamReader.ReadLine())
        'StopGroup
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_StopGroup.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_StopGroup.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_StopGroup.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_StopGroup.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_StopGroup = CBool(aStreamReader.ReadLine())
        'MidiIn
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_MidiIn.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_MidiIn.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiIn.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiIn.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_MidiIn = CBool(aStreamReader.ReadLine())
        'MidiInChannel
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_MidiInChannel.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_MidiInChannel.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiInChannel.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiInChannel.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' The MIDI blocks follow the same fixed order; the MidiOutChannel block here pairs with
        ' the "Midi Out Channel" column named in the column loop.
        LocalStyleUsed_MidiInChannel = CBool(aStreamReader.ReadLine())
        'MidiOut
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_MidiOut.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_MidiOut.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiOut.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiOut.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_MidiOut = CBool(aStreamReader.ReadLine())
        'MidiOutChannel
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_MidiOutChannel.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_MidiOutChannel.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiOutChannel.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_MidiOutChannel.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_MidiOutChannel = CBool(aStreamReader.ReadLine())
        'GPIOIn
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_GPIOIn.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_GPIOIn.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_GPIOIn.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_GPIOIn.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        LocalStyleUsed_GPIOIn = CBool(aStreamReader.ReadLine())
        'GPIOOut
        aStreamReader.ReadLine() 'Marker '
        fontname = aStreamReader.ReadLine()
        size = CSng(aStreamReader.ReadLine())
        style = CType(aStreamReader.ReadLine(), System.Drawing.FontStyle)
        ColumnStyle_GPIOOut.Font = New System.Drawing.Font(fontname, size, style)
        ColumnStyle_GPIOOut.ForeColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_GPIOOut.BackColor = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ColumnStyle_GPIOOut.Border.Color = Color.FromArgb(CInt(aStreamReader.ReadLine()))
        ' This is the last block read. Any lines after it in the file are ignored, and a file that
        ' ends before this point makes a conversion fail.
        LocalStyleUsed_GPIOOut = CBool(aStreamReader.ReadLine())
        'Default Styles
        SetGlobalGridStyle()
        ' These calls run only after every block has been read, so each helper sees the complete
        ' set of loaded values. If any read above throws, none of them runs.
        SetAllLocalStyles()
        ' Runs after the local column styles are applied and before the row header style.
        SetGlobalColumnHeaderStyle()
        ' The last of the apply calls; nothing else is read from the file after this point.
        SetGlobalRowHeaderStyle()

        'End
        Finally
            ' Runs on success and on failure alike. The reader is closed first, then the
            ' underlying stream.
            aStreamReader.Close()
            aFileStream.Close()
            aFileStream.Dispose()
            ' EndUpdate comes last so the grid repaints once, with everything that was applied.
            ' After a failure that includes any partly loaded settings.
            ChannelGrid.EndUpdate()
        End Try

    End Sub

End Module
