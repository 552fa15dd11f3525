' Restores the channel grid's saved layout from a plain-text file that holds one value per line,
' with section title lines read and discarded. The column section reorders, shows or hides, and
' sizes columns by name. The file then supplies the grid height, the frozen column count, three
' indicator colors, and a long run of font and color blocks for the global, header, row-header and
' per-column styles. Most values are written into module-level style objects and flags as they are
' read, and the Set* routines at the end push them onto the grid together. Parsing depends only on
' line order, so the file must list every field in exactly this sequence.
Imports System.Drawing.Drawing2D.GraphicsPathIterator
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Text

Partial Module Grid

    ''' <summary>
    ''' The file is read strictly in sequence with no key lookup, so every ReadLine must land on the
    ''' value the code expects. One extra or missing line in the file shifts every later field into
    ''' the wrong conversion. The outcome is not returned; it is left in LayoutLoadFailed.
    ''' </summary>
    Public Sub Open_ChannelGridView_Format_4_7(ByVal filename As String)

        ' Any failed conversion, unknown column name or bad font jumps straight to ErrorFound.
        ' Values assigned up to that point stay in place, the Set* calls at the end are skipped,
        ' and the error is shown once the file is closed.
        On Error GoTo ErrorFound
        ' This is set before anything can fail, including opening the file, and cleared only after
        ' the last Set* call. Any jump to ErrorFound therefore finds it True. The normal path also
        ' falls through into ErrorFound for cleanup and finds it False.
        LayoutLoadFailed = True
        ' If the file cannot be opened, the constructor raises and control reaches ErrorFound with
        ' fs and sr still Nothing, which is why the cleanup tests both before closing them.
        Dim fs As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim sr As New IO.StreamReader(fs)
        ' M receives every line read only to be skipped, such as section titles and the
        ' column-list terminator, and it also holds each column name inside the loop.
        Dim M As String
        Dim Visible As Boolean
        Dim Width As Integer
        Dim r As Integer
        M = ""

        ' The first line of the file is read and thrown away before the column section begins.
        sr.ReadLine()

        'remember order, visibility and width of columns
        ChannelGrid.BeginUpdate()
        ' The loop runs once per column currently in the grid and reads three lines per column:
        ' name, visibility and width. For a grid with 20 columns, a complete section is 60 lines
        ' plus the one line read after the loop.
        For I = 0 To ChannelGrid.Cols.Count - 1
            M = sr.ReadLine

            ' A name line starting with "~" ends the column list early, and columns not yet listed
            ' keep whatever positions the earlier moves left them in. The marker line has already
            ' been consumed here, so skipping the read after the loop keeps the reader aligned on
            ' the grid-height line.
            If Left(M, 1) = "~" Then
                GoTo ErrContinueGeneral
            End If

            ChannelGrid.Cols(M).Move(I)
            ' CBool converts text such as True or False. Text it cannot convert raises an error
            ' and ends the load.
            Visible = CBool(sr.ReadLine)
            ChannelGrid.Cols(M).Visible = Visible
            Width = CInt(sr.ReadLine)
            ChannelGrid.Cols(M).Width = Width
        Next
        ' After a full loop, this consumes the line following the last column entry, the same
        ' position a "~" marker occupies in a short list. Both paths therefore reach the
        ' grid-height line.
        M = sr.ReadLine

ErrContinueGeneral:
        ' Both paths out of the column section meet here. The height is applied at once through
        ' Set_GridHeight rather than kept for the final Set* calls.
        Set_GridHeight(CInt(sr.ReadLine))

        M = sr.ReadLine
        ' CByte limits the frozen column count to 0 through 255. A larger or negative value raises
        ' an overflow and ends the load.
        ChannelGridFrozenColumns = CByte(sr.ReadLine)
        ' The grid and the menu checks are driven from the same stored value, so the menu shows
        ' the frozen count that was actually applied.
        FreezeColums(ChannelGridFrozenColumns)
        MainMenus.Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)
        M = sr.ReadLine

        ' Each color is stored as its signed 32-bit ARGB integer. For example, -16777216 is
        ' 0xFF000000, opaque black, and -1 is opaque white. The three indicator lines must appear
        ' in play, pause, end order.
        ChannelPlayIndicatorColor = Color.FromArgb(CInt(sr.ReadLine))
        ChannelPauseIndicatorColor = Color.FromArgb(CInt(sr.ReadLine))
        ChannelEndIndicatorColor = Color.FromArgb(CInt(sr.ReadLine))
        ' The indicator colors are kept in module fields and also applied straight away, unlike
        ' the style blocks below, which wait for the Set* calls at the end.
        SetPlayIndicatorColor(ChannelPlayIndicatorColor)
        SetPauseIndicatorColor(ChannelPauseIndicatorColor)
        SetEndIndicatorColor(ChannelEndIndicatorColor)

        'Grid general style
        M = sr.ReadLine
        ' Each font is rebuilt from three lines: family name, size as a Single, and a FontStyle
        ' integer whose bits combine. For example, 3 means Bold (1) plus Italic (2). CSng reads
        ' the size using the current culture's decimal separator.
        Dim GFontName As String = sr.ReadLine
        Dim GFontSize As Single = CSng(sr.ReadLine)
        Dim GFontStyle As FontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ' A new Font object is created for each style. A size of zero or less makes the
        ' constructor raise, which ends the load.
        GlobalGridStyle.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ' Fore color, back color, border color is the fixed order for every full style block in
        ' the file.
        GlobalGridStyle.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        GlobalGridStyle.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        GlobalGridStyle.Border.Color = Color.FromArgb(CInt(sr.ReadLine))

        'Grid alternating style
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        GlobalGridAlternatingStyle.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        GlobalGridAlternatingStyle.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        GlobalGridAlternatingStyle.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        GlobalGridAlternatingStyle.Border.Color = Color.FromArgb(CInt(sr.ReadLine))

        'Grid column header style
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        GlobalColumnHeaderStyle.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        GlobalColumnHeaderStyle.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        GlobalColumnHeaderStyle.BackColor = Color.FromArgb(CInt(sr.ReadLine))

        'Grid row header style (0x channel number)
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ' Only the stop style takes colors from the file. Its Font object is then assigned to the
        ' play, pause, end and selection styles, so all channel states share one font instance.
        ChannelNumberStopStyle.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ChannelNumberStopStyle.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ChannelNumberStopStyle.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ChannelNumberPlayStyle.Font = ChannelNumberStopStyle.Font
        ChannelNumberPauseStyle.Font = ChannelNumberStopStyle.Font
        ChannelNumberEndStyle.Font = ChannelNumberStopStyle.Font
        ChannelSelectionStyle.Font = ChannelNumberStopStyle.Font

        'Grid row header style (0x channel number) -- BackColor only (ForeColor and BackColor not possible because changed by C1FlexGrid properties)
        M = sr.ReadLine
        ' A single color line follows this title, and it sets only the selection back color.
        ChannelSelectionStyle.BackColor = Color.FromArgb(CInt(sr.ReadLine))

        'Grid Highlight Style
        M = sr.ReadLine
        ' This is written straight to the grid's built-in Highlight style instead of to a module
        ' style object.
        ChannelGrid.Styles.Highlight.BackColor = Color.FromArgb(CInt(sr.ReadLine))

        'column style - Key
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Key.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Key.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Key.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Key.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        ' Each LocalStyleUsed flag is stored before SetAllLocalStyles runs at the end, so anything
        ' that call does with the flags sees the loaded values.
        LocalStyleUsed_Key = CBool(sr.ReadLine)

        'column style - Info Button
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Info.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Info.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Info.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Info.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Info = CBool(sr.ReadLine)

        'column style - Progress Bar (incl. clock and level segments)
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Progress.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Progress.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Progress.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Progress.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Progress = CBool(sr.ReadLine)

        'column style - Level Meter
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ' Only the color of each style's existing border object is replaced; other border settings
        ' stay as they were.
        ColumnStyle_Level.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Level.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Level.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Level.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Level = CBool(sr.ReadLine)

        'column style - Sound
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Sound.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Sound.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Sound.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Sound.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Sound = CBool(sr.ReadLine)

        'column style - Soundlist
        M = sr.ReadLine
        ' The Soundlist block keeps the standard eight-line layout, but its font and fore color go
        ' into locals instead of onto ColumnStyle_Soundlist.
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        Dim GFGColor As Color = Color.FromArgb(CInt(sr.ReadLine))
        Dim GBackColor As Color = Color.FromArgb(CInt(sr.ReadLine))
        ' The back color is set on the column style and, when the flag is True, on the sound list
        ' controls as well, so the two match.
        ColumnStyle_Soundlist.BackColor = GBackColor
        ColumnStyle_Soundlist.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Soundlist = CBool(sr.ReadLine)
        ' The 64 sound list controls are restyled only when the flag is True. With False, the font
        ' and fore color lines are still read to keep the reader aligned, but their values are
        ' discarded and the controls keep their current look.
        If LocalStyleUsed_Soundlist Then
            For r = 1 To 64
                ' A separate Font object is built for each of elements 1 through 64 rather than
                ' one being shared.
                lstSoundlistArray(r).Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
                lstSoundlistArray(r).ForeColor = GFGColor
                lstSoundlistArray(r).BackColor = GBackColor
            Next
        End If

        'column style - Time
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Time.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Time.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Time.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Time.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Time = CBool(sr.ReadLine)

        'column style - CountDown
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Countdown.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Countdown.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Countdown.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Countdown.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Countdown = CBool(sr.ReadLine)

        'column style - Length
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Length.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Length.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Length.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Length.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Length = CBool(sr.ReadLine)

        'column style - Restart
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Restart.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Restart.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Restart.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Restart.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Restart = CBool(sr.ReadLine)

        'column style - Loop
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Loop.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Loop.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Loop.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Loop.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Loop = CBool(sr.ReadLine)

        'column style - Pause
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Pause.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Pause.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Pause.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Pause.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Pause = CBool(sr.ReadLine)

        'column style - Hold
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Hold.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Hold.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Hold.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Hold.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Hold = CBool(sr.ReadLine)

        'column style - Jump
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Jump.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Jump.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Jump.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Jump.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Jump = CBool(sr.ReadLine)

        'column style - Auto (islands)
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Auto.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Auto.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Auto.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Auto.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Auto = CBool(sr.ReadLine)

        'column style - RangeStart
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_RangeStart.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_RangeStart.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_RangeStart.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_RangeStart.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_RangeStart = CBool(sr.ReadLine)

        'column style - RangeEnd
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_RangeEnd.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_RangeEnd.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_RangeEnd.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_RangeEnd.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_RangeEnd = CBool(sr.ReadLine)

        'column style - Range
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Range.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Range.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Range.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Range.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Range = CBool(sr.ReadLine)

        'column style - FadeIn
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_FadeIn.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_FadeIn.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeIn.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeIn.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_FadeIn = CBool(sr.ReadLine)

        'column style - FadeInCurve
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_FadeInCurve.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_FadeInCurve.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeInCurve.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeInCurve.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_FadeInCurve = CBool(sr.ReadLine)

        'column style - FadeOut
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_FadeOut.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_FadeOut.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeOut.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeOut.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_FadeOut = CBool(sr.ReadLine)

        'column style - FadeOutCurve
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_FadeOutCurve.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_FadeOutCurve.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeOutCurve.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_FadeOutCurve.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_FadeOutCurve = CBool(sr.ReadLine)

        'column style - Fades
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Fades.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Fades.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Fades.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Fades.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Fades = CBool(sr.ReadLine)

        'column style - Output
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Output.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Output.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ' A value whose top byte is zero is fully transparent. For example, 16711680 (0x00FF0000)
        ' gives a red with alpha 0, because FromArgb takes the alpha from the highest byte.
        ColumnStyle_Output.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Output.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Output = CBool(sr.ReadLine)

        'column style - Surroundspeaker
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_SurroundSpeaker.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_SurroundSpeaker.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_SurroundSpeaker.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_SurroundSpeaker.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_SurroundSpeaker = CBool(sr.ReadLine)

        'column style - Volume
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Volume.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Volume.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Volume.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Volume.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Volume = CBool(sr.ReadLine)

        'column style - Pan
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Pan.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Pan.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Pan.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Pan.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Pan = CBool(sr.ReadLine)

        'column style - Varispeed
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Varispeed.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Varispeed.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Varispeed.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Varispeed.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Varispeed = CBool(sr.ReadLine)

        'column style - PlayGroup
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_PlayGroup.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_PlayGroup.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_PlayGroup.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_PlayGroup.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_PlayGroup = CBool(sr.ReadLine)

        'column style - StopGroup
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_StopGroup.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_StopGroup.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_StopGroup.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_StopGroup.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_StopGroup = CBool(sr.ReadLine)

        'column style - MidiIn
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MidiIn.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MidiIn.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiIn.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiIn.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MidiIn = CBool(sr.ReadLine)

        'column style - MidiInChannel
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MidiInChannel.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MidiInChannel.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiInChannel.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiInChannel.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MidiInChannel = CBool(sr.ReadLine)

        'column style - MidiOut
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MidiOut.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MidiOut.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiOut.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiOut.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MidiOut = CBool(sr.ReadLine)

        'column style - MidiOutChannel
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MidiOutChannel.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MidiOutChannel.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiOutChannel.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MidiOutChannel.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MidiOutChannel = CBool(sr.ReadLine)

        'column style - Midi
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_Midi.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_Midi.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Midi.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_Midi.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_Midi = CBool(sr.ReadLine)

        'column style - GPIOIn
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_GPIOIn.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_GPIOIn.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIOIn.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIOIn.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_GPIOIn = CBool(sr.ReadLine)

        'column style - GPIOOut
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_GPIOOut.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_GPIOOut.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIOOut.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIOOut.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_GPIOOut = CBool(sr.ReadLine)

        'column style - GPIO
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_GPIO.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_GPIO.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIO.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_GPIO.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_GPIO = CBool(sr.ReadLine)

        'column style - MTCStartTime
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MTCStartTime.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MTCStartTime.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTCStartTime.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTCStartTime.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MTCStartTime = CBool(sr.ReadLine)

        'column style - MTCStopTime
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MTCStopTime.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MTCStopTime.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTCStopTime.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTCStopTime.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        LocalStyleUsed_MTCStopTime = CBool(sr.ReadLine)

        'column style - MTC
        M = sr.ReadLine
        GFontName = sr.ReadLine
        GFontSize = CSng(sr.ReadLine)
        GFontStyle = CType(CInt(sr.ReadLine), FontStyle)
        ColumnStyle_MTC.Font = New Drawing.Font(GFontName, GFontSize, GFontStyle)
        ColumnStyle_MTC.ForeColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTC.BackColor = Color.FromArgb(CInt(sr.ReadLine))
        ColumnStyle_MTC.Border.Color = Color.FromArgb(CInt(sr.ReadLine))
        ' The MTC flag is the last value read, so any lines after it in the file are never read.
        LocalStyleUsed_MTC = CBool(sr.ReadLine)

        ' The values collected above are applied in this order: global grid style, local column
        ' styles, column header, row header.
        SetGlobalGridStyle()
        SetAllLocalStyles()

        SetGlobalColumnHeaderStyle()
        SetGlobalRowHeaderStyle()

        ' The sound list selection is reapplied for the currently selected channel after the sound
        ' list controls may have been restyled.
        SetSoundlistSelection(SelectedChannel)
        ' Reached only if every read, conversion and Set* call succeeded.
        LayoutLoadFailed = False

' The normal path and every error path arrive here, because no Exit Sub comes before the label.
ErrorFound:
        ' Closing the StreamReader also closes the underlying FileStream; closing and disposing
        ' that stream again afterwards is permitted.
        If sr IsNot Nothing Then sr.Close()
        If fs IsNot Nothing Then
            fs.Close()
            fs.Dispose()
        End If
        ' EndUpdate ends the repaint suspension begun before the column loop, so the grid redraws
        ' once with all changes, on the error path as well.
        ChannelGrid.EndUpdate()
        If LayoutLoadFailed Then Show_ChannelLayout_LoadError()

    End Sub

End Module
