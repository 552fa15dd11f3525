' Sets up the audio channel grid once: it places the grid on the audio tab, defines and assigns
' the named cell styles, and builds the play, pause and end indicator graphics before any cell
' uses them. It then fills rows 1 to 64, one row per channel, with default values, per-cell
' styles, alternating row shading and function-key labels. A second pass creates one owner-drawn
' ListBox per channel and registers it as a hosted control in that row's Soundlist column. Row
' painting is paused for all this work, and owner drawing is switched on only at the end.
Partial Module Grid
#Region "ChannelGrid"
    Public Sub Initialize_ChannelGrid()
        SystemMessages.AddSystemMessage("Initializing Channel Grid...", "System")

        ' Add Grid to MainForm's Parent Tabpage
        ChannelGrid.Parent = MainForm.TabAudio
        ' The grid is moved onto the audio tab before it is shown and styled, so the style and row
        ' setup below works on the grid in its final container.
        ChannelGrid.Show()
        ' These three calls must run before the SetCellStyle calls below, because those calls look
        ' up styles such as GlobalGridStyle and GlobalGridAlternatingStyle by name.
        Define_GlobalGridStyles()
        SetGlobalGridStyleDefaults()
        Assign_LocalColumnStyles()
        ' The indicator graphics are built from the configured channel colours before the menu
        ' items below copy their images.
        CreatePlayIndicatorButtonGraphic(ChannelPlayIndicatorColor)
        CreatePauseIndicatorButtonGraphic(ChannelPauseIndicatorColor)
        CreateEndIndicatorButtonGraphic(ChannelEndIndicatorColor)
        ' The menu items take whatever image the Images picture boxes hold at this point, so these
        ' assignments must stay after the Create calls above.
        MainForm.mnuGridPlayStatusColor.Image = Images.picPlayIndicator.Image
        MainForm.mnuGridPauseStatusColor.Image = Images.picPauseIndicator.Image
        MainForm.mnuGridEndStatusColor.Image = Images.picEndIndicator.Image
        ' ButtonUpStyle, FileButtonUpStyle and PreviewButtonUpStyle are assigned to cells by name
        ' in the loop, so the button styles must exist first.
        Assign_ButtonStyles()
        SetGlobalColumnHeaderStyle()
        SetColumnStyle_SoundIsMissing()

        ' BeginUpdate stops repainting while 64 rows, each with dozens of cells, are filled and
        ' styled; it is paired with EndUpdate after the ListBox loop.
        ChannelGrid.BeginUpdate()

        ' Grid Channels
        ChannelGrid.Rows(0).Height = 24
        Dim c As Integer
        ' Row index equals channel number, so the grid needs at least 65 rows (header plus
        ' channels 1 to 64).
        For c = 1 To 64
            ChannelGrid.Rows(c).Height = 24
            ' Column 0 shows the channel number as text, for example "7" on row 7.
            ChannelGrid(c, 0) = CStr(c)
            ChannelGrid(c, "Progress") = "0%"
            ' The button columns hold single characters that the inline comments tie to special
            ' fonts, so each character acts as a glyph code for that font and is not meant as
            ' readable text; changing one changes the symbol that appears.
            ChannelGrid(c, "_Play") = "4" '' primary symbol font
            ChannelGrid(c, "_Pause") = ";"
            ChannelGrid(c, "_Stop") = "<"
            ChannelGrid(c, "_Rewind") = "7"
            ChannelGrid(c, "_Forward") = "8"
            ChannelGrid(c, "_Previous") = "9"
            ChannelGrid(c, "_Next") = ":"
            ChannelGrid(c, "Preview") = "W" '' window title font
            ChannelGrid(c, "Cue") = "6" '' audio font
            ChannelGrid(c, "File") = "1" '' normal font
            ' Time, length, range and countdown cells start at a zeroed hours:minutes:seconds
            ' placeholder.
            ChannelGrid(c, "Time") = "00:00:00"
            ChannelGrid(c, "Length") = "00:00:00"
            ChannelGrid(c, "Range Start") = "00:00:00"
            ChannelGrid(c, "Range End") = "00:00:00"
            ChannelGrid(c, "Countdown") = "00:00:00"
            ChannelGrid(c, "Fade In Curve") = "Linear"
            ChannelGrid(c, "Fade Out Curve") = "Linear"
            ChannelGrid(c, "Fade In") = "-"
            ChannelGrid(c, "Fade Out") = "-"
            ChannelGrid(c, "Volume") = "0dB"
            ChannelGrid(c, "Pan") = "C"
            ChannelGrid(c, "Varispeed") = "0%"
            ChannelGrid(c, "Play Group") = "-"
            ChannelGrid(c, "Stop Group") = "-"
            ChannelGrid(c, "Midi In") = "-"
            ChannelGrid(c, "Midi Out") = "-"
            ChannelGrid(c, "Midi In Channel") = "1"
            ChannelGrid(c, "Midi Out Channel") = "1"
            ChannelGrid(c, "GPIO In") = "-"
            ChannelGrid(c, "GPIO Out") = "-"
            ' The MTC cells use four fields instead of three, following the MIDI timecode layout
            ' of hours:minutes:seconds:frames.
            ChannelGrid(c, "MTC Start") = "00:00:00:00"
            ChannelGrid(c, "MTC Stop") = "00:00:00:00"
            ChannelGrid(c, "Surround") = "Front (Stereo)"

            ' Button cells get the same button-up style on every row, whatever the row parity, so
            ' they are not shaded alternately like the data cells.
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Play").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Pause").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Stop").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Forward").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Rewind").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Previous").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("_Next").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Cue").Index, "ButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("File").Index, "FileButtonUpStyle")
            ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Preview").Index, "PreviewButtonUpStyle")

            ' Odd rows take GlobalGridStyle and even rows take GlobalGridAlternatingStyle. For
            ' example, channel 1 is plain and channel 2 is shaded. The channel number column gets
            ' ChannelNumberStop on both branches.
            If IsNumberOdd(c) = True Then
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Channelnumber").Index, "ChannelNumberStop")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Key").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Info").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Progress").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Level").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Sound").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Soundlist").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Time").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Countdown").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Length").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Restart").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Loop").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Pause").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Hold").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Jump").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Auto").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range Start").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range End").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade In").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade In Curve").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade Out").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade Out Curve").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fades").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Output").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Surround").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Volume").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Pan").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Varispeed").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Play Group").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Stop Group").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi In").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi In Channel").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi Out").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi Out Channel").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO In").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO Out").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC Start").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC Stop").Index, "GlobalGridStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC").Index, "GlobalGridStyle")
            Else
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Channelnumber").Index, "ChannelNumberStop")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Key").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Info").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Progress").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Level").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Sound").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Soundlist").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Time").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Countdown").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Length").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Restart").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Loop").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Pause").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Hold").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Jump").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Auto").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range Start").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range End").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Range").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade In").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade In Curve").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade Out").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fade Out Curve").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Fades").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Output").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Surround").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Volume").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Pan").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Varispeed").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Play Group").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Stop Group").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi In").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi In Channel").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi Out").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi Out Channel").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("Midi").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO In").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO Out").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("GPIO").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC Start").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC Stop").Index, "GlobalGridAlternatingStyle")
                ChannelGrid.SetCellStyle(c, ChannelGrid.Cols("MTC").Index, "GlobalGridAlternatingStyle")
            End If

            ' F1-F12
            If c > 0 And c < 13 Then
                ChannelGrid(c, "Key") = "F" & c
            End If
            ' Shift/F1-F12
            If c > 12 And c < 25 Then
                ' Subtraction binds tighter than &, so c - 12 is computed first. For example, c =
                ' 15 gives "Shift/F3".
                ChannelGrid(c, "Key") = "Shift/F" & c - 12
            End If
            ' Ctrl/F1-F12
            If c > 24 And c < 37 Then
                ' Only the english and deutsch UI languages are handled. With any other value, the
                ' Key cell for channels 25 to 36 is left unset.
                If UILanguage = "english" Then
                    ChannelGrid(c, "Key") = "Ctrl/F" & c - 24
                ElseIf UILanguage = "deutsch" Then
                    ' With the deutsch UI language, the Ctrl key is labelled Strg. For example, c
                    ' = 30 gives "Strg/F6".
                    ChannelGrid(c, "Key") = "Strg/F" & c - 24
                End If
            End If
            ' Alt/F1-F12
            If c > 36 And c < 49 Then
                ChannelGrid(c, "Key") = "Alt/F" & c - 36
            End If
        Next c

        ' The ListBox array is indexed by channel number from 1 to 64, so its upper bound must be
        ' at least 64.
        For c = 1 To 64
            ' A new ListBox is created on every call, and earlier instances are not removed from
            ' HostedControlList here, so this routine is meant to run once.
            lstSoundlistArray(c) = New System.Windows.Forms.ListBox
            ' IntegralHeight off lets the ListBox take any height, so it can match the cell
            ' exactly instead of snapping to whole item rows.
            lstSoundlistArray(c).IntegralHeight = False
            lstSoundlistArray(c).BorderStyle = Windows.Forms.BorderStyle.None
            lstSoundlistArray(c).HorizontalScrollbar = False
            lstSoundlistArray(c).ScrollAlwaysVisible = False
            ' The list background is set to the grid's default back colour, so it matches the grid
            ' rather than following the odd and even row shading.
            lstSoundlistArray(c).BackColor = GridDefaultBackColor
            lstSoundlistArray(c).Name = "lstSoundlistArray" & c
            ' Tag holds the channel number, so the shared MouseDown, MouseUp, KeyUp and DrawItem
            ' handlers can tell which channel raised the event.
            lstSoundlistArray(c).Tag = c
            ' With OwnerDrawFixed, the items are painted only by the DrawItem handler attached
            ' below; the ListBox draws no item text on its own.
            lstSoundlistArray(c).DrawMode = DrawMode.OwnerDrawFixed
            AddHandler lstSoundlistArray(c).MouseDown, AddressOf lstSoundlistArray_MouseDown
            AddHandler lstSoundlistArray(c).MouseUp, AddressOf lstSoundlistArray_MouseUp
            AddHandler lstSoundlistArray(c).DrawItem, AddressOf lstSoundListArray_DrawItem

            AddHandler lstSoundlistArray(c).KeyUp, AddressOf lstSoundlistArray_KeyUp
            ' Each ListBox is registered with the grid, its channel row and the Soundlist column
            ' index, which binds it to that one cell.
            HostedControlList.Add(New HostedControl(ChannelGrid, lstSoundlistArray(c), c, ChannelGrid.Cols("Soundlist").Index))
        Next
        ' Repainting resumes only after both loops, so the grid redraws once with all rows and
        ' hosted lists in place.
        ChannelGrid.EndUpdate()
        ' Owner drawing is switched on only after every cell value and style has been set.
        ' DoubleBuffer then has the grid paint off-screen, which reduces flicker during frequent
        ' progress and time updates.
        ChannelGrid.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        ChannelGrid.DoubleBuffer = True
    End Sub
#End Region
End Module
