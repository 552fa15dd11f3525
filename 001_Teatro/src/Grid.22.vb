' Restores the channel grid's saved layout from a version 4.6 layout text file. This covers column
' order, visibility and width, grid height, frozen columns, indicator colors, and a long run of
' font and color styles for the grid, its headers and each column type. Reading is purely
' positional: each value sits on its own line and is taken by a bare ReadLine in a fixed order,
' with separator lines read and thrown away between sections, so the file must match this order
' line for line. Most values go into module-level state (style objects, LocalStyleUsed flags,
' indicator color fields) and are pushed onto the grid only by the Set... calls at the very end.
' Option Strict Off lets the integer read for each font style be assigned straight to a FontStyle
' variable.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.IO

Partial Module Grid

#Region "File Open"
#Region "Version 4.6"
    ''' <summary>
    ''' Wraps the whole load in one BeginUpdate/EndUpdate pair and reports failure through
    ''' LayoutLoadFailed. That flag is True from the start and cleared only after the last apply
    ''' call, so any runtime error on the way lands in Error_handler with the flag still set and
    ''' ends in Show_ChannelLayout_LoadError. Examples of such errors are a missing file, an unknown
    ''' column name or a line that will not convert.
    ''' </summary>
    Public Sub Open_ChannelGridView_Format_4_6(ByVal filename As String)

        ' Closed, together with fSr, in Error_handler on both the success and the failure path.
        Dim fs As FileStream
        Dim fSr As StreamReader
        ' Holds each line of the column list so it can be tested for the "~" terminator before it
        ' is used as a column name.
        Dim temp As String = ""
        ' Target display position for the next column named in the file, counting from 0.
        Dim y As Integer = 0
        ' Columns are looked up by this text, so it has to match the name of a column that already
        ' exists in ChannelGrid.
        Dim colname As String
        Dim colvisible As Boolean
        Dim colwidth As Integer

        ' Every runtime error below jumps to Error_handler and there is no Resume, so reading
        ' stops at the first bad line and whatever was already assigned stays assigned.
        On Error GoTo Error_handler
        ' Set before anything can fail, so that an early exit is treated as a failed load.
        LayoutLoadFailed = True

        ' FileMode.Open raises an error when the file does not exist; that error goes to
        ' Error_handler with fs still Nothing.
        fs = New FileStream(filename, FileMode.Open, FileAccess.Read)
        ' The reader decodes the stream as UTF-8 unless a byte order mark says otherwise.
        fSr = New StreamReader(fs)

        ' read version line
        fSr.ReadLine()

        ' Suspends grid redraw while columns move and styles change; the matching EndUpdate is in
        ' Error_handler, so it runs on both paths.
        ChannelGrid.BeginUpdate()

        ' Runs at most once per grid column. Each name read is moved to position y, so the file's
        ' order of names becomes the display order. Example: for a grid of 4 columns and a file
        ' listing Key, Sound, then "~", Key moves to 0 and Sound to 1. The third read then sees
        ' "~" and jumps out, and the other two columns stay wherever those moves leave them.
        For y = 0 To ChannelGrid.Cols.Count - 1

            temp = fSr.ReadLine
            ' Taking "~" as an early end of the list jumps past the extra ReadLine below, because
            ' the terminator line has already been consumed here.
            If Left(temp, 1) = "~" Then GoTo ColumnsRead

            colname = temp
            ' An unknown name in the file raises an error here, so the rest of the layout is not
            ' applied.
            ChannelGrid.Cols(colname).Move(y)

            ' CBool takes the text form "True"/"False" as well as numeric text, where any nonzero
            ' number counts as True.
            colvisible = CBool(fSr.ReadLine)
            ChannelGrid.Cols(colname).Visible = colvisible

            colwidth = CInt(fSr.ReadLine)
            ChannelGrid.Cols(colname).Width = colwidth
        Next
        ' Reached only when the loop named every grid column without meeting "~"; this read
        ' consumes the terminator. Example: with 3 columns and 3 name/visible/width blocks, the
        ' 10th line after the version line is the "~" read here. If the file named more columns
        ' than the grid has, this read would take the next column name instead and every later
        ' value would be off by lines.
        fSr.ReadLine()
' Both loop exits meet here with the terminator already consumed, so the next line is the grid
' height.
ColumnsRead:
        ' set height of grid 
        Set_GridHeight(CInt(fSr.ReadLine))

        ' read seperator line
        fSr.ReadLine()

        ' read freeze columns
        ChannelGridFrozenColumns = CByte(fSr.ReadLine)
        ' The count was read with CByte, so a value outside 0 to 255 raises an overflow error
        ' before it gets here.
        FreezeColums(ChannelGridFrozenColumns)
        ' The extra parentheses turn the argument into an expression, so even a ByRef parameter in
        ' the called routine cannot change ChannelGridFrozenColumns.
        MainMenus.Menu_FreezeColumns_SetChecks((ChannelGridFrozenColumns))

        ' read seperaotor line
        fSr.ReadLine()

        ' read Indicator Colors
        ChannelPlayIndicatorColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' Each color line is a signed 32-bit ARGB value as produced by Color.ToArgb; for example,
        ' -65536 is 0xFFFF0000, which is opaque red.
        ChannelPauseIndicatorColor = Color.FromArgb(CInt(fSr.ReadLine))
        ChannelEndIndicatorColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' The three fields above only hold the colors; these calls are what apply them.
        SetPlayIndicatorColor(ChannelPlayIndicatorColor)
        SetPauseIndicatorColor(ChannelPauseIndicatorColor)
        SetEndIndicatorColor(ChannelEndIndicatorColor)

        '' GlobalGridStyle == BaseStyle
        ' read seperaotor line
        fSr.ReadLine()

        ' Scratch values reused by every font block below; each block overwrites all three before
        ' building its Font.
        Dim fname As String
        Dim fSize As Single
        Dim fStyle As System.Drawing.FontStyle

        ' read grid style 
        'global style
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        ' FontStyle is a set of bit flags, so for example 3 means Bold (1) plus Italic (2), and 0
        ' means Regular.
        fStyle = CInt(fSr.ReadLine)


        ' Each block builds a new Font object. A size of zero or below makes the constructor raise
        ' an error, which aborts the load.
        GlobalGridStyle.Font = New Font(fname, fSize, fStyle)
        GlobalGridStyle.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        GlobalGridStyle.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' The global and alternating blocks carry a border color but no LocalStyleUsed flag, so
        ' each has six value lines after its separator.
        GlobalGridStyle.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        ' GlobalGridAlternatingStyle
        fSr.ReadLine()
        'alternating style
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ' The alternating style gets its own Font instance, separate from the global one, even
        ' when the values read are the same.
        GlobalGridAlternatingStyle.Font = New Font(fname, fSize, fStyle)
        GlobalGridAlternatingStyle.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        GlobalGridAlternatingStyle.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        GlobalGridAlternatingStyle.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        ' GlobalColumnHeaderStyle
        ' read seperaotor line
        fSr.ReadLine()
        'Column Header Style
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ' The column header block has only five value lines: it has no border color and no flag,
        ' unlike the blocks around it.
        GlobalColumnHeaderStyle.Font = New Font(fname, fSize, fStyle)
        GlobalColumnHeaderStyle.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        GlobalColumnHeaderStyle.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' read seperaotor line
        fSr.ReadLine()
        'RowHeaderStyle 
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ' The row header block also has five value lines and, as written, lands in
        ' ChannelNumberStopStyle.
        ChannelNumberStopStyle.Font = New Font(fname, fSize, fStyle)
        ChannelNumberStopStyle.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ChannelNumberStopStyle.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' The next four assignments share the very same Font instance rather than copies, so
        ' channel number cells use one font in every state and so does the selection style.
        ChannelNumberPlayStyle.Font = ChannelNumberStopStyle.Font
        ChannelNumberPauseStyle.Font = ChannelNumberStopStyle.Font
        ChannelNumberEndStyle.Font = ChannelNumberStopStyle.Font
        ChannelSelectionStyle.Font = ChannelNumberStopStyle.Font
        ' read seperaotor line
        fSr.ReadLine()
        ' Only the selection back color is stored in the file; its font was already taken from the
        ' row header block above.
        ChannelSelectionStyle.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ' read seperaotor line
        fSr.ReadLine()
        ' Written straight onto the grid's Highlight style rather than into a module field, so it
        ' takes effect now instead of in the Set... calls at the end.
        ChannelGrid.Styles.Highlight.BackColor = Color.FromArgb(CInt(fSr.ReadLine))



        ' ColumnStyle_Key
        ' read seperaotor line
        fSr.ReadLine()

        ' From here on, forty column style blocks follow, each of eight lines in the same order:
        ' separator, font name, size, style, fore color, back color, border color and
        ' LocalStyleUsed flag. That is 320 lines in total, and inserting or dropping one line
        ' shifts every later value.
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Key.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Key.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Key.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Key.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        ' The flag is only stored; the style values above are loaded whatever it says.
        LocalStyleUsed_Key = CBool(fSr.ReadLine)

        '' ColumnStyle_Info
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Info.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Info.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Info.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Info.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Info = CBool(fSr.ReadLine)


        '' ColumnStyle_Progress
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Progress.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Progress.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Progress.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Progress.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Progress = CBool(fSr.ReadLine)

        '' ColumnStyle_VUMeter
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)

        ' The section labelled VUMeter fills ColumnStyle_Level and LocalStyleUsed_Level.
        ColumnStyle_Level.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Level.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Level.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Level.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Level = CBool(fSr.ReadLine)

        '' ColumnStyle_Sound
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Sound.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Sound.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Sound.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Sound.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Sound = CBool(fSr.ReadLine)

        '' ColumnStyle_Soundlist
        ' read seperaotor line
        fSr.ReadLine()

        Dim lSfColor As Color
        Dim lSbColor As Color

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ' In this block the font and fore color are kept in locals and never set on
        ' ColumnStyle_Soundlist itself; only the sound list entries below receive them.
        lSfColor = Color.FromArgb(CInt(fSr.ReadLine))
        lSbColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Soundlist.BackColor = lSbColor ' column has to have soundlist backcolor
        ColumnStyle_Soundlist.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Soundlist = CBool(fSr.ReadLine)

        ' When the flag is False, the font and fore color just read are dropped, but their lines
        ' have still been consumed, so the reads below stay aligned.
        If LocalStyleUsed_Soundlist = True Then
            Dim li As Integer
            ' Touches entries 1 to 64 only, so lstSoundlistArray must reach index 64, and entry 0,
            ' if there is one, keeps its previous look.
            For li = 1 To 64
                ' Every entry gets its own new Font built from the same three values.
                lstSoundlistArray(li).Font = New Font(fname, fSize, fStyle)
                lstSoundlistArray(li).ForeColor = lSfColor
                lstSoundlistArray(li).BackColor = lSbColor
            Next
        End If
        ' ColumnStyle_NowTime
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Time.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Time.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Time.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Time.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Time = CBool(fSr.ReadLine)

        '' ColumnStyle_Countdown
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Countdown.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Countdown.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Countdown.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Countdown.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Countdown = CBool(fSr.ReadLine)

        '' ColumnStyle_Length
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Length.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Length.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Length.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Length.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Length = CBool(fSr.ReadLine)

        '' ColumnStyle_Restart
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Restart.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Restart.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Restart.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Restart.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Restart = CBool(fSr.ReadLine)

        '' ColumnStyle_Loop
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Loop.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Loop.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Loop.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Loop.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Loop = CBool(fSr.ReadLine)

        '' ColumnStyle_Pause
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Pause.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Pause.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Pause.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Pause.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Pause = CBool(fSr.ReadLine)

        '' ColumnStyle_Hold
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Hold.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Hold.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Hold.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Hold.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Hold = CBool(fSr.ReadLine)

        '' ColumnStyle_Jump
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Jump.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Jump.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Jump.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Jump.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Jump = CBool(fSr.ReadLine)

        '' ColumnStyle_Auto
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Auto.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Auto.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Auto.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Auto.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Auto = CBool(fSr.ReadLine)


        '' ColumnStyle_RangeStart
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_RangeStart.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_RangeStart.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_RangeStart.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_RangeStart.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_RangeStart = CBool(fSr.ReadLine)

        '' ColumnStyle_RangeEnd 
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_RangeEnd.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_RangeEnd.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_RangeEnd.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_RangeEnd.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_RangeEnd = CBool(fSr.ReadLine)


        '' ColumnStyle_Range
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Range.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Range.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Range.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Range.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Range = CBool(fSr.ReadLine)

        '' ColumnStyle_FadeIn
        ' read seperaotor line
        fSr.ReadLine()

        ' The fade blocks follow the same eight-line shape; their position in the sequence, not
        ' their label, decides which style each line lands in.
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_FadeIn.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_FadeIn.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeIn.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeIn.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_FadeIn = CBool(fSr.ReadLine)

        '' ColumnStyle_FadeInCurve
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_FadeInCurve.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_FadeInCurve.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeInCurve.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeInCurve.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_FadeInCurve = CBool(fSr.ReadLine)

        '' ColumnStyle_FadeOut
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_FadeOut.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_FadeOut.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeOut.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeOut.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_FadeOut = CBool(fSr.ReadLine)

        '' ColumnStyle_FadeOutCurve
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_FadeOutCurve.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_FadeOutCurve.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeOutCurve.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_FadeOutCurve.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_FadeOutCurve = CBool(fSr.ReadLine)

        '' ColumnStyle_Fades
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Fades.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Fades.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Fades.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Fades.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Fades = CBool(fSr.ReadLine)

        '' ColumnStyle_Output
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Output.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Output.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Output.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Output.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Output = CBool(fSr.ReadLine)


        '' ColumnStyle_Volume
        ' read seperaotor line
        fSr.ReadLine()

        ' The Volume block comes straight after Output; swapping the two in the file would
        ' silently swap their styles instead of raising an error.
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Volume.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Volume.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Volume.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Volume.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Volume = CBool(fSr.ReadLine)

        '' ColumnStyle_Pan
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Pan.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Pan.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Pan.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Pan.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Pan = CBool(fSr.ReadLine)

        '' ColumnStyle_Varispeed
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Varispeed.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Varispeed.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Varispeed.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Varispeed.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Varispeed = CBool(fSr.ReadLine)

        '' ColumnStyle_PlayGroup
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_PlayGroup.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_PlayGroup.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_PlayGroup.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_PlayGroup.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_PlayGroup = CBool(fSr.ReadLine)

        '' ColumnStyle_StopGroup
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_StopGroup.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_StopGroup.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_StopGroup.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_StopGroup.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_StopGroup = CBool(fSr.ReadLine)

        '' ColumnStyle_MidiIn
        ' read seperaotor line
        fSr.ReadLine()

        ' The four MIDI blocks, then the GPIO and MTC blocks, keep the eight-line shape to the end
        ' of the file.
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MidiIn.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MidiIn.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiIn.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiIn.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MidiIn = CBool(fSr.ReadLine)

        '' ColumnStyle_MidiInChannel
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MidiInChannel.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MidiInChannel.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiInChannel.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiInChannel.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MidiInChannel = CBool(fSr.ReadLine)


        '' ColumnStyle_MidiOut
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MidiOut.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MidiOut.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiOut.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiOut.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MidiOut = CBool(fSr.ReadLine)

        '' ColumnStyle_MidiOutChannel
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MidiOutChannel.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MidiOutChannel.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiOutChannel.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MidiOutChannel.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MidiOutChannel = CBool(fSr.ReadLine)

        '' ColumnStyle_Midi
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_Midi.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_Midi.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Midi.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_Midi.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_Midi = CBool(fSr.ReadLine)


        '' ColumnStyle_GPIOIn
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_GPIOIn.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_GPIOIn.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIOIn.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIOIn.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_GPIOIn = CBool(fSr.ReadLine)

        '' ColumnStyle_GPIOOut
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_GPIOOut.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_GPIOOut.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIOOut.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIOOut.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_GPIOOut = CBool(fSr.ReadLine)

        '' ColumnStyle_GPIO
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_GPIO.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_GPIO.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIO.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_GPIO.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_GPIO = CBool(fSr.ReadLine)

        '' ColumnStyle_MTCStartTime
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MTCStartTime.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MTCStartTime.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTCStartTime.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTCStartTime.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MTCStartTime = CBool(fSr.ReadLine)

        '' ColumnStyle_MTCStopTime
        ' read seperaotor line
        fSr.ReadLine()

        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MTCStopTime.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MTCStopTime.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTCStopTime.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTCStopTime.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MTCStopTime = CBool(fSr.ReadLine)


        '' ColumnStyle_MTC
        ' read seperaotor line
        fSr.ReadLine()

        ' This is the last block read; any lines after it in the file are ignored.
        fname = fSr.ReadLine
        fSize = CSng(fSr.ReadLine)
        fStyle = CInt(fSr.ReadLine)
        ColumnStyle_MTC.Font = New Font(fname, fSize, fStyle)
        ColumnStyle_MTC.ForeColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTC.BackColor = Color.FromArgb(CInt(fSr.ReadLine))
        ColumnStyle_MTC.Border.Color = Color.FromArgb(CInt(fSr.ReadLine))
        LocalStyleUsed_MTC = CBool(fSr.ReadLine)


        ' These apply calls run only when every read above succeeded. After a mid-file failure
        ' they are skipped, so the grid keeps its earlier styles while the module fields stay
        ' partly updated. Column order, height, frozen columns, indicator colors and the highlight
        ' color may already have been applied by then.
        SetGlobalGridStyle()
        SetAllLocalStyles()
        SetGlobalColumnHeaderStyle()
        SetGlobalRowHeaderStyle()
        ' The extra parentheses pass a copy of SelectedChannel, so the called routine cannot
        ' change it even through a ByRef parameter.
        SetSoundlistSelection((SelectedChannel))
        ' The only place the failure flag is cleared, after every read and apply step has
        ' completed.
        LayoutLoadFailed = False

' Reached both by falling through after a successful load and by the On Error jump, so the cleanup
' below runs on both paths.
Error_handler:
        ' Either object can still be Nothing when opening the file failed before it was assigned.
        If fSr IsNot Nothing Then fSr.Close()
        If fs IsNot Nothing Then
            fs.Close()
            fs.Dispose()
        End If
        ' Pairs with BeginUpdate so the grid redraws once with everything applied.
        ChannelGrid.EndUpdate()
        ' The error is shown only after the file is closed and the grid has redrawn.
        If LayoutLoadFailed Then Show_ChannelLayout_LoadError()
    End Sub

#End Region


#End Region

 
End Module
