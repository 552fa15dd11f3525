' Creates and formats the named cell styles of ChannelGrid, a C1FlexGrid, and keeps each one in a
' module field so that other code can apply it to rows, columns or cells through the field rather
' than by its name. Define_GlobalGridStyles only registers the general and channel-state styles,
' and SetGlobalGridStyleDefaults then sets their fonts and colors, so the second depends on the
' first having filled those fields. Assign_ButtonStyles and Assign_LocalColumnStyles register and
' format their styles in one pass. Colors come from GridDefaultBackColor and the indicator color
' fields, and button backgrounds come from the Images object.
Partial Module Grid

    ''' <summary>
    ''' Only registers the styles and stores each returned CellStyle in its field, leaving every
    ''' visual property at the collection's defaults. The string passed to Add is the name the grid
    ''' knows the style by, while the field is how the rest of this module reaches it.
    ''' SetGlobalGridStyleDefaults writes through these same fields, so this must run first.
    ''' </summary>
    Public Sub Define_GlobalGridStyles()
        GlobalGridStyle = ChannelGrid.Styles.Add("GlobalGridStyle")
        GlobalGridAlternatingStyle = ChannelGrid.Styles.Add("GlobalGridAlternatingStyle")
        GlobalColumnHeaderStyle = ChannelGrid.Styles.Add("GlobalColumnHeaderStyle")
        ' The four ChannelNumber styles each stand for one playback state of a channel. Each keeps
        ' its own object, so giving each state a different BackColor in SetGlobalGridStyleDefaults
        ' does not affect the other states.
        ChannelNumberPlayStyle = ChannelGrid.Styles.Add("ChannelNumberPlay")
        ChannelNumberPauseStyle = ChannelGrid.Styles.Add("ChannelNumberPause")
        ChannelNumberEndStyle = ChannelGrid.Styles.Add("ChannelNumberEnd")
        ChannelNumberStopStyle = ChannelGrid.Styles.Add("ChannelNumberStop")
        ChannelSelectionStyle = ChannelGrid.Styles.Add("ChannelSelection")
    End Sub

    ''' <summary>
    ''' Sets font, back color, fore color and border color on each style registered by
    ''' Define_GlobalGridStyles. Every style gets its own new 9-point Segoe UI Font instance, but
    ''' they all look the same. Because the properties are assigned on the stored objects, any cell
    ''' already using one of these styles takes on the new look.
    ''' </summary>
    Public Sub SetGlobalGridStyleDefaults()
        ' Color.FromArgb with three arguments gives a fully opaque color, alpha 255, here red 212,
        ' green 219 and blue 228. The same value is used for the column header and for the
        ' stop-state channel number, so highlighted cells, headers and stopped channel numbers
        ' share one background.
        ChannelGrid.Styles.Highlight.BackColor = Color.FromArgb(212, 219, 228)
        ' Grid styles
        GlobalGridStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        GlobalGridStyle.BackColor = GridDefaultBackColor
        GlobalGridStyle.ForeColor = Color.Black
        GlobalGridStyle.Border.Color = Color.DarkGray
        GlobalGridAlternatingStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The alternating style gets exactly the same back and fore colors as GlobalGridStyle, so
        ' alternate rows look the same as ordinary rows unless something else changes one of them.
        GlobalGridAlternatingStyle.BackColor = GridDefaultBackColor
        GlobalGridAlternatingStyle.ForeColor = Color.Black
        GlobalGridAlternatingStyle.Border.Color = Color.DarkGray
        GlobalColumnHeaderStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        GlobalColumnHeaderStyle.BackColor = Color.FromArgb(212, 219, 228)
        GlobalColumnHeaderStyle.ForeColor = Color.Black
        GlobalColumnHeaderStyle.Border.Color = Color.DarkGray

        ' Only BackColor differs among the play, pause and end styles. It is read from
        ' ChannelPlayIndicatorColor, ChannelPauseIndicatorColor and ChannelEndIndicatorColor at
        ' the moment this runs, so a later change to those fields has no effect until this method
        ' runs again.
        ChannelNumberPlayStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ChannelNumberPlayStyle.BackColor = ChannelPlayIndicatorColor
        ChannelNumberPlayStyle.ForeColor = Color.Black
        ChannelNumberPlayStyle.Border.Color = Color.DarkGray
        ChannelNumberPauseStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ChannelNumberPauseStyle.BackColor = ChannelPauseIndicatorColor
        ChannelNumberPauseStyle.ForeColor = Color.Black
        ChannelNumberPauseStyle.Border.Color = Color.DarkGray
        ChannelNumberEndStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ChannelNumberEndStyle.BackColor = ChannelEndIndicatorColor
        ChannelNumberEndStyle.ForeColor = Color.Black
        ChannelNumberEndStyle.Border.Color = Color.DarkGray
        ChannelNumberStopStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The stop state uses the fixed header color rather than an indicator field, so a stopped
        ' channel's number cell looks like the header row.
        ChannelNumberStopStyle.BackColor = Color.FromArgb(212, 219, 228)
        ChannelNumberStopStyle.ForeColor = Color.Black
        ChannelNumberStopStyle.Border.Color = Color.DarkGray
        ChannelSelectionStyle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' LightSteelBlue marks the selection style. It is the only global style whose background
        ' is neither GridDefaultBackColor nor the header color.
        ChannelSelectionStyle.BackColor = Color.LightSteelBlue
        ChannelSelectionStyle.ForeColor = Color.Black
        ChannelSelectionStyle.Border.Color = Color.DarkGray
    End Sub

    ''' <summary>
    ''' Registers and fully formats the button styles in one step, with no separate defaults pass.
    ''' Each Up/Down pair takes Images.imgButtons.Images(0) for the up look and Images(1) for the
    ''' down look, so that image list must hold at least two images when this runs, or the index
    ''' lookup fails.
    ''' </summary>
    Public Sub Assign_ButtonStyles()
        ButtonUpStyle = ChannelGrid.Styles.Add("ButtonUpStyle")
        ButtonUpStyle.BackgroundImage = Images.imgButtons.Images(0)
        ' TileStretch makes the background image fill the cell. This way the button face scales
        ' with the row height and column width instead of keeping the image's own size.
        ButtonUpStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        ' The plain up and down buttons use a Fillet border, while the colored and file/preview
        ' buttons use Raised.
        ButtonUpStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
        ' Webdings is a symbol font, so any characters placed in cells with this style are drawn
        ' as glyphs rather than as letters.
        ButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        ' CenterTop centers the glyph across the cell and anchors it to the top edge.
        ButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
        ButtonDownStyle = ChannelGrid.Styles.Add("ButtonDownStyle")
        ButtonDownStyle.BackgroundImage = Images.imgButtons.Images(1)
        ButtonDownStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        ButtonDownStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
        ButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        ButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
        ButtonGreenStyle = ChannelGrid.Styles.Add("ButtonGreenStyle")
        ' The green, orange and red button styles take their background from the play, pause and
        ' end indicator pictures rather than from imgButtons. This ties each button's color to the
        ' image shown for that playback state.
        ButtonGreenStyle.BackgroundImage = Images.picPlayIndicator.Image
        ButtonGreenStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        ButtonGreenStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        ButtonGreenStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        ButtonGreenStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
        ButtonOrangeStyle = ChannelGrid.Styles.Add("ButtonOrangeStyle")
        ButtonOrangeStyle.BackgroundImage = Images.picPauseIndicator.Image
        ButtonOrangeStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        ButtonOrangeStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        ButtonOrangeStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        ButtonOrangeStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
        ButtonRedStyle = ChannelGrid.Styles.Add("ButtonRedStyle")
        ButtonRedStyle.BackgroundImage = Images.picEndIndicator.Image
        ButtonRedStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        ButtonRedStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        ButtonRedStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        ButtonRedStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
        ' File style
        FileButtonUpStyle = ChannelGrid.Styles.Add("FileButtonUpStyle")
        FileButtonUpStyle.BackgroundImage = Images.imgButtons.Images(0)
        FileButtonUpStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        FileButtonUpStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        FileButtonUpStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
        FileButtonDownStyle = ChannelGrid.Styles.Add("FileButtonDownStyle")
        FileButtonDownStyle.BackgroundImage = Images.imgButtons.Images(1)
        FileButtonDownStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        FileButtonDownStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        FileButtonDownStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
        ' Preview style
        PreviewButtonUpStyle = ChannelGrid.Styles.Add("PreviewButtonUpStyle")
        PreviewButtonUpStyle.BackgroundImage = Images.imgButtons.Images(0)
        PreviewButtonUpStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        PreviewButtonUpStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        PreviewButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
        PreviewButtonDownStyle = ChannelGrid.Styles.Add("PreviewButtonDownStyle")
        PreviewButtonDownStyle.BackgroundImage = Images.imgButtons.Images(1)
        PreviewButtonDownStyle.BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.TileStretch
        PreviewButtonDownStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Raised
        PreviewButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Registers one style for each grid column and gives each the same back color, black text and
    ''' 9-point Segoe UI font. Because every column has its own style object, later code can change
    ''' one column's look by editing its field, and only the cells that use that style change.
    ''' Unlike the global styles, none of these sets Border.Color.
    ''' </summary>
    Public Sub Assign_LocalColumnStyles()
        ColumnStyle_Key = ChannelGrid.Styles.Add("ColumnStyle_Key")
        ' GridDefaultBackColor is read once, here. Changing it later does not update styles that
        ' have already been created.
        ColumnStyle_Key.BackColor = GridDefaultBackColor
        ColumnStyle_Key.ForeColor = Color.Black
        ColumnStyle_Key.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Info = ChannelGrid.Styles.Add("ColumnStyle_Info")
        ColumnStyle_Info.BackColor = GridDefaultBackColor
        ColumnStyle_Info.ForeColor = Color.Black
        ColumnStyle_Info.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Progress = ChannelGrid.Styles.Add("ColumnStyle_Progress")
        ColumnStyle_Progress.BackColor = GridDefaultBackColor
        ColumnStyle_Progress.ForeColor = Color.Black
        ColumnStyle_Progress.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Level = ChannelGrid.Styles.Add("ColumnStyle_Level")
        ColumnStyle_Level.BackColor = GridDefaultBackColor
        ColumnStyle_Level.ForeColor = Color.Black
        ColumnStyle_Level.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Sound = ChannelGrid.Styles.Add("ColumnStyle_Sound")
        ColumnStyle_Sound.BackColor = GridDefaultBackColor
        ColumnStyle_Sound.ForeColor = Color.Black
        ColumnStyle_Sound.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Soundlist = ChannelGrid.Styles.Add("ColumnStyle_Soundlist")
        ColumnStyle_Soundlist.BackColor = GridDefaultBackColor
        ColumnStyle_Soundlist.ForeColor = Color.Black
        ColumnStyle_Soundlist.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Time = ChannelGrid.Styles.Add("ColumnStyle_Time")
        ColumnStyle_Time.BackColor = GridDefaultBackColor
        ColumnStyle_Time.ForeColor = Color.Black
        ColumnStyle_Time.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Countdown = ChannelGrid.Styles.Add("ColumnStyle_Countdown")
        ColumnStyle_Countdown.BackColor = GridDefaultBackColor
        ColumnStyle_Countdown.ForeColor = Color.Black
        ColumnStyle_Countdown.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Length = ChannelGrid.Styles.Add("ColumnStyle_Length")
        ColumnStyle_Length.BackColor = GridDefaultBackColor
        ColumnStyle_Length.ForeColor = Color.Black
        ColumnStyle_Length.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Restart = ChannelGrid.Styles.Add("ColumnStyle_Restart")
        ColumnStyle_Restart.BackColor = GridDefaultBackColor
        ColumnStyle_Restart.ForeColor = Color.Black
        ColumnStyle_Restart.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Loop = ChannelGrid.Styles.Add("ColumnStyle_Loop")
        ColumnStyle_Loop.BackColor = GridDefaultBackColor
        ColumnStyle_Loop.ForeColor = Color.Black
        ColumnStyle_Loop.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Pause = ChannelGrid.Styles.Add("ColumnStyle_Pause")
        ColumnStyle_Pause.BackColor = GridDefaultBackColor
        ColumnStyle_Pause.ForeColor = Color.Black
        ColumnStyle_Pause.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Hold = ChannelGrid.Styles.Add("ColumnStyle_Hold")
        ColumnStyle_Hold.BackColor = GridDefaultBackColor
        ColumnStyle_Hold.ForeColor = Color.Black
        ColumnStyle_Hold.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Jump = ChannelGrid.Styles.Add("ColumnStyle_Jump")
        ColumnStyle_Jump.BackColor = GridDefaultBackColor
        ColumnStyle_Jump.ForeColor = Color.Black
        ColumnStyle_Jump.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Auto = ChannelGrid.Styles.Add("ColumnStyle_Auto")
        ColumnStyle_Auto.BackColor = GridDefaultBackColor
        ColumnStyle_Auto.ForeColor = Color.Black
        ColumnStyle_Auto.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_RangeStart = ChannelGrid.Styles.Add("ColumnStyle_RangeStart")
        ColumnStyle_RangeStart.BackColor = GridDefaultBackColor
        ColumnStyle_RangeStart.ForeColor = Color.Black
        ColumnStyle_RangeStart.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_RangeEnd = ChannelGrid.Styles.Add("ColumnStyle_RangeEnd")
        ColumnStyle_RangeEnd.BackColor = GridDefaultBackColor
        ColumnStyle_RangeEnd.ForeColor = Color.Black
        ColumnStyle_RangeEnd.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' Range, Fades, Midi, GPIO and MTC each get a style of their own next to the styles of
        ' their parts, such as RangeStart and RangeEnd. Each can therefore be formatted separately
        ' from its parts.
        ColumnStyle_Range = ChannelGrid.Styles.Add("ColumnStyle_Range")
        ColumnStyle_Range.BackColor = GridDefaultBackColor
        ColumnStyle_Range.ForeColor = Color.Black
        ColumnStyle_Range.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_FadeIn = ChannelGrid.Styles.Add("ColumnStyle_FadeIn")
        ColumnStyle_FadeIn.BackColor = GridDefaultBackColor
        ColumnStyle_FadeIn.ForeColor = Color.Black
        ColumnStyle_FadeIn.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_FadeInCurve = ChannelGrid.Styles.Add("ColumnStyle_FadeInCurve")
        ColumnStyle_FadeInCurve.BackColor = GridDefaultBackColor
        ColumnStyle_FadeInCurve.ForeColor = Color.Black
        ColumnStyle_FadeInCurve.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_FadeOut = ChannelGrid.Styles.Add("ColumnStyle_FadeOut")
        ColumnStyle_FadeOut.BackColor = GridDefaultBackColor
        ColumnStyle_FadeOut.ForeColor = Color.Black
        ColumnStyle_FadeOut.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_FadeOutCurve = ChannelGrid.Styles.Add("ColumnStyle_FadeOutCurve")
        ColumnStyle_FadeOutCurve.BackColor = GridDefaultBackColor
        ColumnStyle_FadeOutCurve.ForeColor = Color.Black
        ColumnStyle_FadeOutCurve.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' Fades follows its four parts in the same way Range follows RangeStart and RangeEnd. Its
        ' formatting is still identical to theirs, since every style in this method gets the same
        ' three values.
        ColumnStyle_Fades = ChannelGrid.Styles.Add("ColumnStyle_Fades")
        ColumnStyle_Fades.BackColor = GridDefaultBackColor
        ColumnStyle_Fades.ForeColor = Color.Black
        ColumnStyle_Fades.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Output = ChannelGrid.Styles.Add("ColumnStyle_Output")
        ColumnStyle_Output.BackColor = GridDefaultBackColor
        ColumnStyle_Output.ForeColor = Color.Black
        ColumnStyle_Output.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_SurroundSpeaker = ChannelGrid.Styles.Add("ColumnStyle_SurroundSpeaker")
        ColumnStyle_SurroundSpeaker.BackColor = GridDefaultBackColor
        ColumnStyle_SurroundSpeaker.ForeColor = Color.Black
        ColumnStyle_SurroundSpeaker.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Volume = ChannelGrid.Styles.Add("ColumnStyle_Volume")
        ColumnStyle_Volume.BackColor = GridDefaultBackColor
        ColumnStyle_Volume.ForeColor = Color.Black
        ColumnStyle_Volume.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Pan = ChannelGrid.Styles.Add("ColumnStyle_Pan")
        ColumnStyle_Pan.BackColor = GridDefaultBackColor
        ColumnStyle_Pan.ForeColor = Color.Black
        ColumnStyle_Pan.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Varispeed = ChannelGrid.Styles.Add("ColumnStyle_Varispeed")
        ColumnStyle_Varispeed.BackColor = GridDefaultBackColor
        ColumnStyle_Varispeed.ForeColor = Color.Black
        ColumnStyle_Varispeed.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_PlayGroup = ChannelGrid.Styles.Add("ColumnStyle_PlayGroup")
        ColumnStyle_PlayGroup.BackColor = GridDefaultBackColor
        ColumnStyle_PlayGroup.ForeColor = Color.Black
        ColumnStyle_PlayGroup.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_StopGroup = ChannelGrid.Styles.Add("ColumnStyle_StopGroup")
        ColumnStyle_StopGroup.BackColor = GridDefaultBackColor
        ColumnStyle_StopGroup.ForeColor = Color.Black
        ColumnStyle_StopGroup.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The MIDI styles for input, input channel, output, output channel and the combined Midi
        ' column are separate objects, so each of those columns can be recolored on its own.
        ColumnStyle_MidiIn = ChannelGrid.Styles.Add("ColumnStyle_MidiIn")
        ColumnStyle_MidiIn.BackColor = GridDefaultBackColor
        ColumnStyle_MidiIn.ForeColor = Color.Black
        ColumnStyle_MidiIn.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_MidiInChannel = ChannelGrid.Styles.Add("ColumnStyle_MidiInChannel")
        ColumnStyle_MidiInChannel.BackColor = GridDefaultBackColor
        ColumnStyle_MidiInChannel.ForeColor = Color.Black
        ColumnStyle_MidiInChannel.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_MidiOut = ChannelGrid.Styles.Add("ColumnStyle_MidiOut")
        ColumnStyle_MidiOut.BackColor = GridDefaultBackColor
        ColumnStyle_MidiOut.ForeColor = Color.Black
        ColumnStyle_MidiOut.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_MidiOutChannel = ChannelGrid.Styles.Add("ColumnStyle_MidiOutChannel")
        ColumnStyle_MidiOutChannel.BackColor = GridDefaultBackColor
        ColumnStyle_MidiOutChannel.ForeColor = Color.Black
        ColumnStyle_MidiOutChannel.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_Midi = ChannelGrid.Styles.Add("ColumnStyle_Midi")
        ColumnStyle_Midi.BackColor = GridDefaultBackColor
        ColumnStyle_Midi.ForeColor = Color.Black
        ColumnStyle_Midi.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The GPIO styles follow the same in, out and combined pattern as the MIDI styles, each
        ' with the shared defaults.
        ColumnStyle_GPIOIn = ChannelGrid.Styles.Add("ColumnStyle_GPIOIn")
        ColumnStyle_GPIOIn.BackColor = GridDefaultBackColor
        ColumnStyle_GPIOIn.ForeColor = Color.Black
        ColumnStyle_GPIOIn.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_GPIOOut = ChannelGrid.Styles.Add("ColumnStyle_GPIOOut")
        ColumnStyle_GPIOOut.BackColor = GridDefaultBackColor
        ColumnStyle_GPIOOut.ForeColor = Color.Black
        ColumnStyle_GPIOOut.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ColumnStyle_GPIO = ChannelGrid.Styles.Add("ColumnStyle_GPIO")
        ColumnStyle_GPIO.BackColor = GridDefaultBackColor
        ColumnStyle_GPIO.ForeColor = Color.Black
        ColumnStyle_GPIO.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The grid registers this style as ColumnStyle_MTCStart, not under the field's name
        ' ColumnStyle_MTCStartTime. Any lookup by name through ChannelGrid.Styles has to use the
        ' shorter string.
        ColumnStyle_MTCStartTime = ChannelGrid.Styles.Add("ColumnStyle_MTCStart")
        ColumnStyle_MTCStartTime.BackColor = GridDefaultBackColor
        ColumnStyle_MTCStartTime.ForeColor = Color.Black
        ColumnStyle_MTCStartTime.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' As with the start style, the registered name is ColumnStyle_MTCStop while the field is
        ' ColumnStyle_MTCStopTime.
        ColumnStyle_MTCStopTime = ChannelGrid.Styles.Add("ColumnStyle_MTCStop")
        ColumnStyle_MTCStopTime.BackColor = GridDefaultBackColor
        ColumnStyle_MTCStopTime.ForeColor = Color.Black
        ColumnStyle_MTCStopTime.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The combined MTC style is registered under the same name as its field, unlike the two
        ' MTC styles above it.
        ColumnStyle_MTC = ChannelGrid.Styles.Add("ColumnStyle_MTC")
        ColumnStyle_MTC.BackColor = GridDefaultBackColor
        ColumnStyle_MTC.ForeColor = Color.Black
        ColumnStyle_MTC.Font = New Font("Segoe UI", 9, FontStyle.Regular)
    End Sub

End Module
