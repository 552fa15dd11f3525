' Restores the channel grid's column layout and cell styles from a line-oriented text file, which
' must be read in exactly the order it was written because no line carries a key and each value is
' found only by its position. It first rebuilds the column order, with each column's visibility
' and width. It then reads the grid height, the frozen column count, the channel indicator colours
' and a long run of font, colour and border blocks into shared module-level style objects and
' LocalStyleUsed flags. Only after every block has been read does it call SetGlobalGridStyle,
' SetAllLocalStyles and the other Set routines. LayoutLoadFailed is raised on entry and cleared
' only after the last step, and every exit passes through one cleanup path that closes the file,
' ends the grid's batched update and reports a failure.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Partial Module Grid

	Public Sub Open_ChannelGridView_Format_4_5(ByVal filename As String)

		' Any runtime error from here on jumps to ErrHandler instead of reaching the caller. That
		' includes a file that cannot be opened, a line that cannot be converted and a font that
		' cannot be created.
		On Error GoTo ErrHandler
		' The flag starts out True, so any jump to ErrHandler before the final assignment leaves
		' it True and the load error message is shown. It is module state, so other code can also
		' see whether the last load worked.
		LayoutLoadFailed = True

		' If opening fails here, strm and rdr are never assigned, which is why the cleanup tests
		' each of them for Nothing before closing it.
		Dim strm As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
		Dim rdr As New IO.StreamReader(strm)

		'INI file that sets which columns are visible and the order they
		'appear in the ChannelGrid

		Dim Checked As Boolean
		Dim Width As Integer
		Dim ColumnVariable As String = ""

		' The first line of the file is not used. Each skip read like this one consumes one line
		' whose content is ignored, so that the next read lands on the value that follows it.
		rdr.ReadLine() 'REM skip 1 lines
		
		'Open the column order
		ChannelGrid.BeginUpdate()
		' The upper bound is worked out once, when the loop starts. The file can therefore list at
		' most as many entries as the grid has columns, and each entry takes three lines: column
		' name, visibility and width.
		For I As Integer = 0 To ChannelGrid.Cols.Count - 1
			ColumnVariable = rdr.ReadLine()

			' A line starting with ~ ends the column list before the bound is reached. Jumping
			' straight to ColumnOrderDone also bypasses the skip read after the loop, because the
			' ~ line has already been consumed and serves as the separator.
			If Left(ColumnVariable, 1) = "~" Then
				GoTo ColumnOrderDone
			End If

			' Move puts the named column at index I, so columns are rebuilt from left to right in
			' the order the file lists them.
			ChannelGrid.Cols(ColumnVariable).Move(I)

			' MIDI, GPIO and MTC have no entries of their own in the file. Each is placed directly
			' after the column that triggers it, made visible and set to a width of 45.
			If ColumnVariable = "Midi Out Channel" Then
				I += 1
				ChannelGrid.Cols("MIDI").Move(I)
				ChannelGrid.Cols("MIDI").Visible = True
				ChannelGrid.Cols("MIDI").Width = 45
			End If

			' GPIO follows GPIO Out under the same placement rule, with the same fixed width.
			If ColumnVariable = "GPIO Out" Then
				I += 1
				ChannelGrid.Cols("GPIO").Move(I)
				ChannelGrid.Cols("GPIO").Visible = True
				ChannelGrid.Cols("GPIO").Width = 45
			End If

			' MTC follows MTC Stop under the same placement rule, with the same fixed width.
			If ColumnVariable = "MTC Stop" Then
				I += 1
				ChannelGrid.Cols("MTC").Move(I)
				ChannelGrid.Cols("MTC").Visible = True
				ChannelGrid.Cols("MTC").Width = 45
			End If

			' The visibility and width lines apply to the column just named, not to a companion
			' column inserted above. Option Strict Off converts the line text to Boolean
			' implicitly, so the line must hold text that Visual Basic accepts, such as True or
			' False.
			Checked = rdr.ReadLine()
			ChannelGrid.Cols(ColumnVariable).Visible = Checked
			' The width text is converted implicitly to Integer; a line that is not numeric raises
			' an error and ends in ErrHandler.
			Width = rdr.ReadLine()
			ChannelGrid.Cols(ColumnVariable).Width = Width
		Next I
		' Reached only when the loop runs to its bound without meeting a ~ line, in which case the
		' separator after the column list still has to be consumed.
		rdr.ReadLine() 'REM skip 1 lines
' Both routes reach this label with the reader on the grid height line, which is passed to
' Set_GridHeight as unconverted text.
ColumnOrderDone:

		'Open the grid height
		Set_GridHeight(rdr.ReadLine())
		' Skips the line after the height. A skip of one line follows every section from here on
		' except the last style block.
		rdr.ReadLine() 'REM skip 1 lines

		'Open the number of acitve GridView columns
		ChannelGridFrozenColumns = CByte(rdr.ReadLine())
		' CByte accepts only 0 to 255, so a larger or negative count raises an error. The value is
		' kept in ChannelGridFrozenColumns so that the menu check marks set next match the grid.
		FreezeColums(ChannelGridFrozenColumns)

		'Now update Fixed columns CheckMarks in the menu
		Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)
		rdr.ReadLine() 'REM skip 1 lines

		'Open the Global ChannelNumberStyle Indicator Colors
		ChannelPlayIndicatorColor = Drawing.Color.FromArgb(CInt(rdr.ReadLine()))
		' Each colour is stored as one packed ARGB integer per line, and Color.FromArgb(Integer)
		' takes alpha, red, green and blue from its four bytes.
		ChannelPauseIndicatorColor = Drawing.Color.FromArgb(CInt(rdr.ReadLine()))
		ChannelEndIndicatorColor = Drawing.Color.FromArgb(CInt(rdr.ReadLine()))
		' The three colours are stored in their module fields before being passed to the setters.
		' In the file they must come in the order play, pause, end.
		SetPlayIndicatorColor(ChannelPlayIndicatorColor)
		SetPauseIndicatorColor(ChannelPauseIndicatorColor)
		SetEndIndicatorColor(ChannelEndIndicatorColor)
		' Skips the line that separates the indicator colours from the global grid style.
		rdr.ReadLine() 'REM skip 1 lines

		'Open the Global Grid Style
		Dim GlobalFont As String 
		' Every font in the file takes three lines: family name, size as a Single and FontStyle as
		' an integer.
		Dim GlobalFontSize As Single
		Dim GlobalFontStyle As Drawing.FontStyle

		GlobalFont = rdr.ReadLine()
		' CSng follows the current culture's number format, so the decimal separator in the size
		' must match the culture the file is read under.
		GlobalFontSize = CSng(rdr.ReadLine())
		' The integer is a FontStyle bit set, so 0 is Regular, 1 Bold, 2 Italic and 3 Bold with
		' Italic. Option Strict Off lets it be narrowed to the enum without a cast.
		GlobalFontStyle = CInt(rdr.ReadLine())
		' Nothing here assigns the style to grid cells directly; the Set calls near the end of the
		' method follow once every style has been read.
		GlobalGridStyle.Font = New Font(GlobalFont, GlobalFontSize, GlobalFontStyle)
		' FromArgb receives the raw line text, and Option Strict Off converts it to Integer first,
		' just as the explicit CInt does for the indicator colours above.
		GlobalGridStyle.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		GlobalGridStyle.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())

		' The global grid block ends with a border colour, so it has six value lines; the
		' alternating block below has the same shape.
		GlobalGridStyle.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		' Skips the line between the global grid style and the alternating row style.
		rdr.ReadLine() 'REM skip 1 lines

		'Open the Global GridAlternting Style
		Dim GlobalAlternatingFont As String
		Dim GlobalAlternatingFontSize As Single
		Dim GlobalAlternatingFontStyle As Drawing.FontStyle

		GlobalAlternatingFont = rdr.ReadLine()
		GlobalAlternatingFontSize = CSng(rdr.ReadLine())
		GlobalAlternatingFontStyle = CInt(rdr.ReadLine())
		' The alternating row style gets its own Font object, built from its own three lines
		' rather than copied from the global style.
		GlobalGridAlternatingStyle.Font = New Font(GlobalAlternatingFont, GlobalAlternatingFontSize, GlobalAlternatingFontStyle)
		GlobalGridAlternatingStyle.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		GlobalGridAlternatingStyle.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())

		' The border colour is the last value of the alternating block; a one-line skip follows
		' before the header block.
		GlobalGridAlternatingStyle.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		rdr.ReadLine() 'REM skip 1 lines

		'Open the Global Column Header Style
		Dim ColumnHeaderFont As String
		Dim ColumnHeaderFontSize As Single
		Dim ColumnHeaderFontStyle As Drawing.FontStyle

		' The column header block has no border colour, so it holds only five value lines: font
		' name, size, style, fore colour and back colour.
		ColumnHeaderFont = rdr.ReadLine()
		ColumnHeaderFontSize = CSng(rdr.ReadLine())
		ColumnHeaderFontStyle = CInt(rdr.ReadLine())
		GlobalColumnHeaderStyle.Font = New Font(ColumnHeaderFont, ColumnHeaderFontSize, ColumnHeaderFontStyle)
		GlobalColumnHeaderStyle.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		GlobalColumnHeaderStyle.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		' Because the header block is one line shorter, this skip comes straight after its back
		' colour.
		rdr.ReadLine() 'REM skip 1 lines

		' Only the stopped channel number style is read in full. The play, pause, end and
		' selection styles get just its font, and their colours are not read in this block.
		Dim ChannelNumberStopFont As String
		Dim ChannelNumberStopFontSize As Single
		Dim ChannelNumberStopFontStyle As Drawing.FontStyle

		'Set up channel number grid style
		ChannelNumberStopFont = rdr.ReadLine()
		ChannelNumberStopFontSize = CSng(rdr.ReadLine())
		ChannelNumberStopFontStyle = CInt(rdr.ReadLine())
		ChannelNumberStopStyle.Font = New Font(ChannelNumberStopFont, ChannelNumberStopFontSize, ChannelNumberStopFontStyle)
		ChannelNumberStopStyle.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ChannelNumberStopStyle.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		' All four styles are given the same Font instance as the stopped style, so channel number
		' text uses one font whichever of these styles is applied.
		ChannelNumberPlayStyle.Font = ChannelNumberStopStyle.Font
		ChannelNumberPauseStyle.Font = ChannelNumberStopStyle.Font
		ChannelNumberEndStyle.Font = ChannelNumberStopStyle.Font
		ChannelSelectionStyle.Font = ChannelNumberStopStyle.Font
		rdr.ReadLine() 'REM skip 1 lines

		' The selection back colour and the grid highlight colour each stand alone after their own
		' skipped line.
		ChannelSelectionStyle.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())

		rdr.ReadLine() 'REM skip 1 lines
		' This writes straight into the grid's built-in Highlight style rather than into a
		' module-level style object.
		ChannelGrid.Styles.Highlight.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())

		rdr.ReadLine() 'REM skip 1 lines

		' From here on, each column style block has seven value lines (font name, size, style,
		' fore colour, back colour, border colour and the LocalStyleUsed flag), followed by one
		' skipped line.
		Dim Key_ColumnFont As String
		Dim Key_ColumnFontSize As Single
		Dim Key_ColumnFontStyle As Drawing.FontStyle

		Key_ColumnFont = rdr.ReadLine()
		Key_ColumnFontSize = CSng(rdr.ReadLine())
		Key_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Key.Font = New Font(Key_ColumnFont, Key_ColumnFontSize, Key_ColumnFontStyle)
		ColumnStyle_Key.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Key.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Key.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		' The flag text is converted implicitly to Boolean. The style object above is filled
		' whatever the flag says, so the style stays loaded even when the flag is False.
		LocalStyleUsed_Key = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Info_ColumnFont As String
		Dim Info_ColumnFontSize As Single
		Dim Info_ColumnFontStyle As Drawing.FontStyle

		Info_ColumnFont = rdr.ReadLine()
		Info_ColumnFontSize = CSng(rdr.ReadLine())
		Info_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Info.Font = New Font(Info_ColumnFont, Info_ColumnFontSize, Info_ColumnFontStyle)
		ColumnStyle_Info.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Info.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Info.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Info = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Progress_ColumnFont As String
		Dim Progress_ColumnFontSize As Single
		Dim Progress_ColumnFontStyle As Drawing.FontStyle

		Progress_ColumnFont = rdr.ReadLine()
		Progress_ColumnFontSize = CSng(rdr.ReadLine())
		Progress_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Progress.Font = New Font(Progress_ColumnFont, Progress_ColumnFontSize, Progress_ColumnFontStyle)
		ColumnStyle_Progress.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Progress.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Progress.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Progress = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Level_ColumnFont As String
		Dim Level_ColumnFontSize As Single
		Dim Level_ColumnFontStyle As Drawing.FontStyle

		Level_ColumnFont = rdr.ReadLine()
		Level_ColumnFontSize = CSng(rdr.ReadLine())
		Level_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Level.Font = New Font(Level_ColumnFont, Level_ColumnFontSize, Level_ColumnFontStyle)
		ColumnStyle_Level.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Level.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Level.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Level = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Sound_ColumnFont As String
		Dim Sound_ColumnFontSize As Single
		Dim Sound_ColumnFontStyle As Drawing.FontStyle

		Sound_ColumnFont = rdr.ReadLine()
		Sound_ColumnFontSize = CSng(rdr.ReadLine())
		Sound_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Sound.Font = New Font(Sound_ColumnFont, Sound_ColumnFontSize, Sound_ColumnFontStyle)
		ColumnStyle_Sound.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Sound.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Sound.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Sound = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		' The sound list block has the same seven-line shape, but its font and colours are held in
		' locals instead of being put straight onto ColumnStyle_Soundlist.
		Dim Soundlist_ColumnFont As String
		Dim Soundlist_ColumnFontSize As Single
		Dim Soundlist_ColumnFontStyle As Drawing.FontStyle
		Dim SoundlistForeColor As Drawing.Color 
		Dim SoundlistBackColor As Drawing.Color

		Soundlist_ColumnFont = rdr.ReadLine()
		Soundlist_ColumnFontSize = CSng(rdr.ReadLine())
		Soundlist_ColumnFontStyle = CInt(rdr.ReadLine())
		SoundlistForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		SoundlistBackColor = Drawing.Color.FromArgb(rdr.ReadLine())

		' Only the back and border colours go onto the column style; its font and fore colour are
		' left as they were.
		ColumnStyle_Soundlist.BackColor = SoundlistBackColor
		ColumnStyle_Soundlist.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Soundlist = rdr.ReadLine()
		' The font and colours are copied to the lists only when the flag is True. Otherwise the
		' values read above are discarded, but their lines have still been consumed, so the blocks
		' that follow stay aligned.
		If LocalStyleUsed_Soundlist = True Then
			'soundlist (all channels)
			For I As Integer = 1 To 64
				' Indexes 1 to 64 are used, so the array needs at least 65 elements, and index 0
				' is not touched here. Each list gets a new Font object of its own.
				lstSoundlistArray(I).Font = New Font(Soundlist_ColumnFont, Soundlist_ColumnFontSize, Soundlist_ColumnFontStyle)
				lstSoundlistArray(I).ForeColor = SoundlistForeColor
				lstSoundlistArray(I).BackColor = SoundlistBackColor
			Next I
		End If
		' Skipped line after the sound list block, the same as after the other column blocks.
		rdr.ReadLine() 'REM skip 1 lines

		Dim Time_ColumnFont As String
		Dim Time_ColumnFontSize As Single
		Dim Time_ColumnFontStyle As Drawing.FontStyle

		'default elapsed time style
		Time_ColumnFont = rdr.ReadLine()
		Time_ColumnFontSize = CSng(rdr.ReadLine())
		Time_ColumnFontStyle = CInt(rdr.ReadLine())
		' The time, countdown and length blocks that follow share the seven-line shape; any change
		' to one block's line count shifts every later read.
		ColumnStyle_Time.Font = New Font(Time_ColumnFont, Time_ColumnFontSize, Time_ColumnFontStyle)
		ColumnStyle_Time.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Time.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Time.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Time = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Countdown_ColumnFont As String
		Dim Countdown_ColumnFontSize As Single
		Dim Countdown_ColumnFontStyle As Drawing.FontStyle

		'default countdown cell style
		Countdown_ColumnFont = rdr.ReadLine()
		Countdown_ColumnFontSize = CSng(rdr.ReadLine())
		Countdown_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Countdown.Font = New Font(Countdown_ColumnFont, Countdown_ColumnFontSize, Countdown_ColumnFontStyle)
		ColumnStyle_Countdown.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Countdown.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Countdown.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Countdown = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Length_ColumnFont As String
		Dim Length_ColumnFontSize As Single
		Dim Length_ColumnFontStyle As Drawing.FontStyle

		'default Sound Length Style
		Length_ColumnFont = rdr.ReadLine()
		Length_ColumnFontSize = CSng(rdr.ReadLine())
		Length_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Length.Font = New Font(Length_ColumnFont, Length_ColumnFontSize, Length_ColumnFontStyle)
		ColumnStyle_Length.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Length.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Length.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Length = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Restart_ColumnFont As String
		Dim Restart_ColumnFontSize As Single
		Dim Restart_ColumnFontStyle As Drawing.FontStyle

		Restart_ColumnFont = rdr.ReadLine()
		Restart_ColumnFontSize = CSng(rdr.ReadLine())
		Restart_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Restart.Font = New Font(Restart_ColumnFont, Restart_ColumnFontSize, Restart_ColumnFontStyle)
		ColumnStyle_Restart.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Restart.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Restart.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Restart = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Loop_ColumnFont As String
		Dim Loop_ColumnFontSize As Single
		Dim Loop_ColumnFontStyle As Drawing.FontStyle

		Loop_ColumnFont = rdr.ReadLine()
		Loop_ColumnFontSize = CSng(rdr.ReadLine())
		Loop_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Loop.Font = New Font(Loop_ColumnFont, Loop_ColumnFontSize, Loop_ColumnFontStyle)
		ColumnStyle_Loop.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Loop.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Loop.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Loop = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Pause_ColumnFont As String
		Dim Pause_ColumnFontSize As Single
		Dim Pause_ColumnFontStyle As Drawing.FontStyle

		Pause_ColumnFont = rdr.ReadLine()
		Pause_ColumnFontSize = CSng(rdr.ReadLine())
		Pause_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Pause.Font = New Font(Pause_ColumnFont, Pause_ColumnFontSize, Pause_ColumnFontStyle)
		ColumnStyle_Pause.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Pause.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Pause.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Pause = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Hold_ColumnFont As String
		Dim Hold_ColumnFontSize As Single
		Dim Hold_ColumnFontStyle As Drawing.FontStyle

		Hold_ColumnFont = rdr.ReadLine()
		Hold_ColumnFontSize = CSng(rdr.ReadLine())
		Hold_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Hold.Font = New Font(Hold_ColumnFont, Hold_ColumnFontSize, Hold_ColumnFontStyle)
		ColumnStyle_Hold.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Hold.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Hold.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Hold = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Jump_ColumnFont As String
		Dim Jump_ColumnFontSize As Single
		Dim Jump_ColumnFontStyle As Drawing.FontStyle

		Jump_ColumnFont = rdr.ReadLine()
		Jump_ColumnFontSize = CSng(rdr.ReadLine())
		Jump_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Jump.Font = New Font(Jump_ColumnFont, Jump_ColumnFontSize, Jump_ColumnFontStyle)
		ColumnStyle_Jump.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Jump.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Jump.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Jump = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Auto_ColumnFont As String
		Dim Auto_ColumnFontSize As Single
		Dim Auto_ColumnFontStyle As Drawing.FontStyle

		Auto_ColumnFont = rdr.ReadLine()
		Auto_ColumnFontSize = CSng(rdr.ReadLine())
		Auto_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Auto.Font = New Font(Auto_ColumnFont, Auto_ColumnFontSize, Auto_ColumnFontStyle)
		ColumnStyle_Auto.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Auto.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Auto.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Auto = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim RangeStart_ColumnFont As String
		Dim RangeStart_ColumnFontSize As Single
		Dim RangeStart_ColumnFontStyle As Drawing.FontStyle

		RangeStart_ColumnFont = rdr.ReadLine()
		RangeStart_ColumnFontSize = CSng(rdr.ReadLine())
		RangeStart_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_RangeStart.Font = New Font(RangeStart_ColumnFont, RangeStart_ColumnFontSize, RangeStart_ColumnFontStyle)
		ColumnStyle_RangeStart.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_RangeStart.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_RangeStart.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_RangeStart = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim RangeEnd_ColumnFont As String
		Dim RangeEnd_ColumnFontSize As Single
		Dim RangeEnd_ColumnFontStyle As Drawing.FontStyle

		RangeEnd_ColumnFont = rdr.ReadLine()
		RangeEnd_ColumnFontSize = CSng(rdr.ReadLine())
		RangeEnd_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_RangeEnd.Font = New Font(RangeEnd_ColumnFont, RangeEnd_ColumnFontSize, RangeEnd_ColumnFontStyle)
		ColumnStyle_RangeEnd.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_RangeEnd.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_RangeEnd.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_RangeEnd = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Range_ColumnFont As String
		Dim Range_ColumnFontSize As Single
		Dim Range_ColumnFontStyle As Drawing.FontStyle

		Range_ColumnFont = rdr.ReadLine()
		Range_ColumnFontSize = CSng(rdr.ReadLine())
		Range_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Range.Font = New Font(Range_ColumnFont, Range_ColumnFontSize, Range_ColumnFontStyle)
		ColumnStyle_Range.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Range.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Range.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Range = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim FadeIn_ColumnFont As String
		Dim FadeIn_ColumnFontSize As Single
		Dim FadeIn_ColumnFontStyle As Drawing.FontStyle

		FadeIn_ColumnFont = rdr.ReadLine()
		FadeIn_ColumnFontSize = CSng(rdr.ReadLine())
		FadeIn_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_FadeIn.Font = New Font(FadeIn_ColumnFont, FadeIn_ColumnFontSize, FadeIn_ColumnFontStyle)
		ColumnStyle_FadeIn.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeIn.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeIn.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_FadeIn = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim FadeInCurve_ColumnFont As String
		Dim FadeInCurve_ColumnFontSize As Single
		Dim FadeInCurve_ColumnFontStyle As Drawing.FontStyle

		FadeInCurve_ColumnFont = rdr.ReadLine()
		FadeInCurve_ColumnFontSize = CSng(rdr.ReadLine())
		FadeInCurve_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_FadeInCurve.Font = New Font(FadeInCurve_ColumnFont, FadeInCurve_ColumnFontSize, FadeInCurve_ColumnFontStyle)
		ColumnStyle_FadeInCurve.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeInCurve.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeInCurve.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_FadeInCurve = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim FadeOut_ColumnFont As String
		Dim FadeOut_ColumnFontSize As Single
		Dim FadeOut_ColumnFontStyle As Drawing.FontStyle

		FadeOut_ColumnFont = rdr.ReadLine()
		FadeOut_ColumnFontSize = CSng(rdr.ReadLine())
		FadeOut_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_FadeOut.Font = New Font(FadeOut_ColumnFont, FadeOut_ColumnFontSize, FadeOut_ColumnFontStyle)
		ColumnStyle_FadeOut.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeOut.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeOut.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_FadeOut = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim FadeOutCurve_ColumnFont As String
		Dim FadeOutCurve_ColumnFontSize As Single
		Dim FadeOutCurve_ColumnFontStyle As Drawing.FontStyle

		FadeOutCurve_ColumnFont = rdr.ReadLine()
		FadeOutCurve_ColumnFontSize = CSng(rdr.ReadLine())
		FadeOutCurve_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_FadeOutCurve.Font = New Font(FadeOutCurve_ColumnFont, FadeOutCurve_ColumnFontSize, FadeOutCurve_ColumnFontStyle)
		ColumnStyle_FadeOutCurve.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeOutCurve.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_FadeOutCurve.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_FadeOutCurve = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Fades_ColumnFont As String
		Dim Fades_ColumnFontSize As Single
		Dim Fades_ColumnFontStyle As Drawing.FontStyle

		Fades_ColumnFont = rdr.ReadLine()
		Fades_ColumnFontSize = CSng(rdr.ReadLine())
		Fades_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Fades.Font = New Font(Fades_ColumnFont, Fades_ColumnFontSize, Fades_ColumnFontStyle)
		ColumnStyle_Fades.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Fades.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Fades.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Fades = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Output_ColumnFont As String
		Dim Output_ColumnFontSize As Single
		Dim Output_ColumnFontStyle As Drawing.FontStyle

		'default output channel style
		Output_ColumnFont = rdr.ReadLine()
		Output_ColumnFontSize = CSng(rdr.ReadLine())
		Output_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Output.Font = New Font(Output_ColumnFont, Output_ColumnFontSize, Output_ColumnFontStyle)
		ColumnStyle_Output.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Output.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Output.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Output = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Volume_ColumnFont As String
		Dim Volume_ColumnFontSize As Single
		Dim Volume_ColumnFontStyle As Drawing.FontStyle

		Volume_ColumnFont = rdr.ReadLine()
		Volume_ColumnFontSize = CSng(rdr.ReadLine())
		Volume_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Volume.Font = New Font(Volume_ColumnFont, Volume_ColumnFontSize, Volume_ColumnFontStyle)
		ColumnStyle_Volume.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Volume.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Volume.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Volume = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Pan_ColumnFont As String
		Dim Pan_ColumnFontSize As Single
		Dim Pan_ColumnFontStyle As Drawing.FontStyle

		Pan_ColumnFont = rdr.ReadLine()
		Pan_ColumnFontSize = CSng(rdr.ReadLine())
		Pan_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Pan.Font = New Font(Pan_ColumnFont, Pan_ColumnFontSize, Pan_ColumnFontStyle)
		ColumnStyle_Pan.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Pan.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Pan.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Pan = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim Varispeed_ColumnFont As String
		Dim Varispeed_ColumnFontSize As Single
		Dim Varispeed_ColumnFontStyle As Drawing.FontStyle

		Varispeed_ColumnFont = rdr.ReadLine()
		Varispeed_ColumnFontSize = CSng(rdr.ReadLine())
		Varispeed_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_Varispeed.Font = New Font(Varispeed_ColumnFont, Varispeed_ColumnFontSize, Varispeed_ColumnFontStyle)
		ColumnStyle_Varispeed.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Varispeed.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_Varispeed.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_Varispeed = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim PlayGroup_ColumnFont As String
		Dim PlayGroup_ColumnFontSize As Single
		Dim PlayGroup_ColumnFontStyle As Drawing.FontStyle

		PlayGroup_ColumnFont = rdr.ReadLine()
		PlayGroup_ColumnFontSize = CSng(rdr.ReadLine())
		PlayGroup_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_PlayGroup.Font = New Font(PlayGroup_ColumnFont, PlayGroup_ColumnFontSize, PlayGroup_ColumnFontStyle)
		ColumnStyle_PlayGroup.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_PlayGroup.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_PlayGroup.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_PlayGroup = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim StopGroup_ColumnFont As String
		Dim StopGroup_ColumnFontSize As Single
		Dim StopGroup_ColumnFontStyle As Drawing.FontStyle

		StopGroup_ColumnFont = rdr.ReadLine()
		StopGroup_ColumnFontSize = CSng(rdr.ReadLine())
		StopGroup_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_StopGroup.Font = New Font(StopGroup_ColumnFont, StopGroup_ColumnFontSize, StopGroup_ColumnFontStyle)
		ColumnStyle_StopGroup.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_StopGroup.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_StopGroup.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_StopGroup = rdr.ReadLine()
		rdr.ReadLine() 'REM skip 1 lines

		Dim MidiIn_ColumnFont As String
		Dim MidiIn_ColumnFontSize As Single
		Dim MidiIn_ColumnFontStyle As Drawing.FontStyle

		MidiIn_ColumnFont = rdr.ReadLine()
		MidiIn_ColumnFontSize = CSng(rdr.ReadLine())
		MidiIn_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MidiIn.Font = New Font(MidiIn_ColumnFont, MidiIn_ColumnFontSize, MidiIn_ColumnFontStyle)
		ColumnStyle_MidiIn.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiIn.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiIn.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		' ReadLine without parentheses is the same call as ReadLine() elsewhere. The MIDI, GPIO
		' and MTC flags all use this form.
		LocalStyleUsed_MidiIn = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim MidiInChannel_ColumnFont As String
		Dim MidiInChannel_ColumnFontSize As Single
		Dim MidiInChannel_ColumnFontStyle As Drawing.FontStyle

		MidiInChannel_ColumnFont = rdr.ReadLine()
		MidiInChannel_ColumnFontSize = CSng(rdr.ReadLine())
		MidiInChannel_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MidiInChannel.Font = New Font(MidiInChannel_ColumnFont, MidiInChannel_ColumnFontSize, MidiInChannel_ColumnFontStyle)
		ColumnStyle_MidiInChannel.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiInChannel.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiInChannel.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_MidiInChannel = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim MidiOut_ColumnFont As String
		Dim MidiOut_ColumnFontSize As Single
		Dim MidiOut_ColumnFontStyle As Drawing.FontStyle

		MidiOut_ColumnFont = rdr.ReadLine()
		MidiOut_ColumnFontSize = CSng(rdr.ReadLine())
		MidiOut_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MidiOut.Font = New Font(MidiOut_ColumnFont, MidiOut_ColumnFontSize, MidiOut_ColumnFontStyle)
		ColumnStyle_MidiOut.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiOut.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiOut.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_MidiOut = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim MidiOutChannel_ColumnFont As String
		Dim MidiOutChannel_ColumnFontSize As Single
		Dim MidiOutChannel_ColumnFontStyle As Drawing.FontStyle

		MidiOutChannel_ColumnFont = rdr.ReadLine()
		MidiOutChannel_ColumnFontSize = CSng(rdr.ReadLine())
		MidiOutChannel_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MidiOutChannel.Font = New Font(MidiOutChannel_ColumnFont, MidiOutChannel_ColumnFontSize, MidiOutChannel_ColumnFontStyle)
		ColumnStyle_MidiOutChannel.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiOutChannel.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MidiOutChannel.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_MidiOutChannel = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines


		' The GPIO blocks come straight after the MIDI output channel block, and two blank source
		' lines do not change the file order.
		Dim GPIOIn_ColumnFont As String
		Dim GPIOIn_ColumnFontSize As Single
		Dim GPIOIn_ColumnFontStyle As Drawing.FontStyle

		GPIOIn_ColumnFont = rdr.ReadLine()
		GPIOIn_ColumnFontSize = CSng(rdr.ReadLine())
		GPIOIn_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_GPIOIn.Font = New Font(GPIOIn_ColumnFont, GPIOIn_ColumnFontSize, GPIOIn_ColumnFontStyle)
		ColumnStyle_GPIOIn.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_GPIOIn.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_GPIOIn.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_GPIOIn = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim GPIOOut_ColumnFont As String
		Dim GPIOOut_ColumnFontSize As Single
		Dim GPIOOut_ColumnFontStyle As Drawing.FontStyle

		GPIOOut_ColumnFont = rdr.ReadLine()
		GPIOOut_ColumnFontSize = CSng(rdr.ReadLine())
		GPIOOut_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_GPIOOut.Font = New Font(GPIOOut_ColumnFont, GPIOOut_ColumnFontSize, GPIOOut_ColumnFontStyle)
		ColumnStyle_GPIOOut.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_GPIOOut.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_GPIOOut.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_GPIOOut = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim MTCStartTime_ColumnFont As String
		Dim MTCStartTime_ColumnFontSize As Single
		Dim MTCStartTime_ColumnFontStyle As Drawing.FontStyle

		'MTCStartTime style
		MTCStartTime_ColumnFont = rdr.ReadLine()
		MTCStartTime_ColumnFontSize = CSng(rdr.ReadLine())
		MTCStartTime_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MTCStartTime.Font = New Font(MTCStartTime_ColumnFont, MTCStartTime_ColumnFontSize, MTCStartTime_ColumnFontStyle)
		ColumnStyle_MTCStartTime.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MTCStartTime.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MTCStartTime.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		LocalStyleUsed_MTCStartTime = rdr.ReadLine
		rdr.ReadLine() 'REM skip 1 lines

		Dim MTCStopTime_ColumnFont As String
		Dim MTCStopTime_ColumnFontSize As Single
		Dim MTCStopTime_ColumnFontStyle As Drawing.FontStyle

		'MTCStopTime style
		MTCStopTime_ColumnFont = rdr.ReadLine()
		MTCStopTime_ColumnFontSize = CSng(rdr.ReadLine())
		MTCStopTime_ColumnFontStyle = CInt(rdr.ReadLine())
		ColumnStyle_MTCStopTime.Font = New Font(MTCStopTime_ColumnFont, MTCStopTime_ColumnFontSize, MTCStopTime_ColumnFontStyle)
		ColumnStyle_MTCStopTime.ForeColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MTCStopTime.BackColor = Drawing.Color.FromArgb(rdr.ReadLine())
		ColumnStyle_MTCStopTime.Border.Color = Drawing.Color.FromArgb(rdr.ReadLine())
		' MTCStopTime is the last block and has no skipped line after it; anything further in the
		' file is never read.
		LocalStyleUsed_MTCStopTime = rdr.ReadLine

		' The styles are applied only after the whole file has been read. A failure anywhere above
		' skips these calls, but the shared style objects and flags read before the failure keep
		' their new values.
		SetGlobalGridStyle()
		SetAllLocalStyles()
		SetGlobalColumnHeaderStyle()
		SetGlobalRowHeaderStyle()
		' Reapplies the sound list selection for the currently selected channel after the sound
		' list fonts and colours may have been replaced above.
		SetSoundlistSelection(SelectedChannel)
		' Cleared only here, after the last read and every apply call have completed.
		LayoutLoadFailed = False

' There is no Exit Sub before this label, so a successful load falls through into the same cleanup
' as an error. Whether the message is shown depends on LayoutLoadFailed alone.
ErrHandler:
		' Closing the reader also closes the FileStream it wraps, so the Close and Dispose calls
		' on strm below have no further effect on an open file.
		If rdr IsNot Nothing Then rdr.Close()

		If strm IsNot Nothing Then
			strm.Close()
			strm.Dispose()
		End If

		' Pairs with BeginUpdate above so the grid repaints with the loaded layout. It runs on
		' both the success and the failure path.
		ChannelGrid.EndUpdate()
		' The file is already closed and the grid update ended before any error is reported.
		If LayoutLoadFailed Then Show_ChannelLayout_LoadError()

		Exit Sub

	End Sub

End Module
