' Lets the user restyle the channel-number row headers of ChannelGrid with the main form's shared
' font and color dialogs, and reapplies global and per-column cell styles to the grid's 64 channel
' rows. Each dialog starts from the current values of ChannelNumberStopStyle, writes the choice
' into the shared style objects, then calls SetGlobalRowHeaderStyle so the grid shows it.
' ResetGlobalStyle asks for confirmation before restoring defaults, and SetAllLocalStyles assigns
' a column's named style only where that column's LocalStyleUsed flag is True. All methods share
' the module-level style objects, flags, ChannelGrid and lstSoundlistArray.
Imports C1.Win.C1FlexGrid

Partial Module Grid

#Region "Variablen"

    'Row Header
    'Header

#End Region
#Region "Styles und Farben"
    ''' <summary>
    ''' The dialog is seeded from the stop style because that is the style SetGlobalRowHeaderStyle
    ''' puts on the grid. ShowColor is False, so the dialog offers no color choice and no color is
    ''' read back here.
    ''' </summary>
    Public Sub ChangeRowHeaderFontDialog()
		MainForm.FontDialog1.AllowScriptChange = False
		MainForm.FontDialog1.FontMustExist = True
		MainForm.FontDialog1.ScriptsOnly = False
		MainForm.FontDialog1.ShowEffects = True
		MainForm.FontDialog1.ShowColor = False
		MainForm.FontDialog1.Font = ChannelNumberStopStyle.Font
		MainForm.FontDialog1.Color = ChannelNumberStopStyle.ForeColor
		If MainForm.FontDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
			' Each of the five styles gets its own new Font built from only the name, size and
			' style of the chosen font, so no two styles hold the same Font object.
			ChannelNumberPlayStyle.Font = New System.Drawing.Font(MainForm.FontDialog1.Font.Name, MainForm.FontDialog1.Font.Size, MainForm.FontDialog1.Font.Style)
			ChannelNumberPauseStyle.Font = New System.Drawing.Font(MainForm.FontDialog1.Font.Name, MainForm.FontDialog1.Font.Size, MainForm.FontDialog1.Font.Style)
			ChannelNumberEndStyle.Font = New System.Drawing.Font(MainForm.FontDialog1.Font.Name, MainForm.FontDialog1.Font.Size, MainForm.FontDialog1.Font.Style)
			ChannelNumberStopStyle.Font = New System.Drawing.Font(MainForm.FontDialog1.Font.Name, MainForm.FontDialog1.Font.Size, MainForm.FontDialog1.Font.Style)
			ChannelSelectionStyle.Font = New System.Drawing.Font(MainForm.FontDialog1.Font.Name, MainForm.FontDialog1.Font.Size, MainForm.FontDialog1.Font.Style)
			' Only the stop style is written to the grid cells below. The play, pause, end and
			' selection styles take effect only where other code applies them.
			SetGlobalRowHeaderStyle()
		End If
    End Sub

    ''' <summary>
    ''' The chosen foreground color goes to all five channel-number styles, matching the font dialog
    ''' above.
    ''' </summary>
    Public Sub ChangeRowHeaderFontColorDialog()
		MainForm.ColorDialog1.AllowFullOpen = True
		MainForm.ColorDialog1.AnyColor = True
		MainForm.ColorDialog1.FullOpen = True
		MainForm.ColorDialog1.Color = ChannelNumberStopStyle.ForeColor
		If MainForm.ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
			ChannelNumberPlayStyle.ForeColor = MainForm.ColorDialog1.Color
			ChannelNumberPauseStyle.ForeColor = MainForm.ColorDialog1.Color
			ChannelNumberEndStyle.ForeColor = MainForm.ColorDialog1.Color
			ChannelNumberStopStyle.ForeColor = MainForm.ColorDialog1.Color
			ChannelSelectionStyle.ForeColor = MainForm.ColorDialog1.Color
			SetGlobalRowHeaderStyle()
		End If
    End Sub

    ''' <summary>
    ''' Unlike the font and foreground color, the background color is changed on the stop style
    ''' alone, so the other four styles keep their own back colors.
    ''' </summary>
    Public Sub ChangeRowHeaderBackColorDialog()
		MainForm.ColorDialog1.AllowFullOpen = True
		MainForm.ColorDialog1.AnyColor = True
		MainForm.ColorDialog1.FullOpen = True
		MainForm.ColorDialog1.Color = ChannelNumberStopStyle.BackColor
		If MainForm.ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
			ChannelNumberStopStyle.BackColor = MainForm.ColorDialog1.Color
			SetGlobalRowHeaderStyle()
		End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next makes any failing call, such as a missing "Channelnumber" column or a
    ''' row index past the grid's row count, pass silently. The loop then carries on and EndUpdate
    ''' is still reached.
    ''' </summary>
    Public Sub SetGlobalRowHeaderStyle()
        On Error Resume Next
        ' BeginUpdate and EndUpdate enclose the 64 cell assignments so the grid repaints once
        ' rather than after each row.
        ChannelGrid.BeginUpdate()
        For i As Integer = 1 To 64
            ' The style is given by name, so it must already exist in the grid's style collection
            ' under "ChannelNumberStop". Only the channel-number column of rows 1 to 64 is
            ' touched.
            ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Channelnumber").Index, "ChannelNumberStop")
        Next
        ChannelGrid.EndUpdate()
    End Sub

    Public Sub ResetGlobalStyle()
        Dim answer As DialogResult = DialogResult.Cancel
		' The English text is shown only when UILanguage is exactly "english". Any other value,
		' including an empty one, gets the German text.
		If UILanguage = "english" Then
			' Button2 (Cancel) is the default button, so pressing Enter without choosing leaves
			' every style unchanged.
			answer = MessageBox.Show("This will set all global Grid fonts and colors to their default values." & vbCrLf & "(Local column settings will not be changed)", "Global Grid Style", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2)
		Else
			answer = MessageBox.Show("Alle globalen Grid Fonts und Farben werden auf die Standardwerte zurück gesetzt." & vbCrLf & "(Lokale Spalteneinstellungen bleiben erhalten)", "Globaler Grid Stil", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2)
		End If
		' Closing the box any way other than Cancel counts as confirmation and resets the
		' defaults.
		If answer <> DialogResult.Cancel Then
			SetGlobalGridStyleDefaults()
			' The soundlist entries take their font and colors straight from GlobalGridStyle. They
			' are refreshed only while the Soundlist column has no local style, so a local choice
			' there survives the reset.
			If LocalStyleUsed_Soundlist = False Then
				' Entries 1 to 64 of lstSoundlistArray are used, one per grid row in the loops of
				' this module.
				For i As Integer = 1 To 64
					lstSoundlistArray(i).Font = GlobalGridStyle.Font
					lstSoundlistArray(i).BackColor = GlobalGridStyle.BackColor
					lstSoundlistArray(i).ForeColor = GlobalGridStyle.ForeColor
				Next
			End If
		End If
    End Sub

    ''' <summary>
    ''' Reapplies each column's own named style to rows 1 to 64. A column whose flag is False is not
    ''' touched and keeps whatever style it already has, so this never clears a local style. On
    ''' Error Resume Next means an unknown column name or missing style skips just that one
    ''' assignment and the rest still run.
    ''' </summary>
    Public Sub SetAllLocalStyles()
        On Error Resume Next
        ChannelGrid.BeginUpdate()
        For i As Integer = 1 To 64
            ' The flags are checked again for every row. Changing a flag therefore affects the
            ' whole column the next time this method runs.
            If LocalStyleUsed_Key = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Key").Index, "ColumnStyle_Key")
            End If
            If LocalStyleUsed_Info = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Info").Index, "ColumnStyle_Info")
            End If
            If LocalStyleUsed_Progress = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Progress").Index, "ColumnStyle_Progress")
            End If
            If LocalStyleUsed_Level = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Level").Index, "ColumnStyle_Level")
            End If
            If LocalStyleUsed_Sound = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Sound").Index, "ColumnStyle_Sound")
            End If
            If LocalStyleUsed_Soundlist = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Soundlist").Index, "ColumnStyle_Soundlist")
            End If
            If LocalStyleUsed_Time = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Time").Index, "ColumnStyle_Time")
            End If
            If LocalStyleUsed_Countdown = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Countdown").Index, "ColumnStyle_Countdown")
            End If
            If LocalStyleUsed_Length = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Length").Index, "ColumnStyle_Length")
            End If
            If LocalStyleUsed_Restart = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Restart").Index, "ColumnStyle_Restart")
            End If
            If LocalStyleUsed_Loop = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Loop").Index, "ColumnStyle_Loop")
            End If
            If LocalStyleUsed_Pause = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Pause").Index, "ColumnStyle_Pause")
            End If
            If LocalStyleUsed_Hold = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Hold").Index, "ColumnStyle_Hold")
            End If
            If LocalStyleUsed_Jump = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Jump").Index, "ColumnStyle_Jump")
            End If
            If LocalStyleUsed_Auto = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Auto").Index, "ColumnStyle_Auto")
            End If
            If LocalStyleUsed_RangeStart = True Then
                ' Column keys with spaces map to style names without them, e.g. "Range Start" goes
                ' to "ColumnStyle_RangeStart". When adding a column, keep the key exactly as the
                ' grid names it.
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Range Start").Index, "ColumnStyle_RangeStart")
            End If
            If LocalStyleUsed_RangeEnd = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Range End").Index, "ColumnStyle_RangeEnd")
            End If
            If LocalStyleUsed_Range = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Range").Index, "ColumnStyle_Range")
            End If
            If LocalStyleUsed_FadeIn = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Fade In").Index, "ColumnStyle_FadeIn")
            End If
            If LocalStyleUsed_FadeInCurve = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Fade In Curve").Index, "ColumnStyle_FadeInCurve")
            End If
            If LocalStyleUsed_FadeOut = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Fade Out").Index, "ColumnStyle_FadeOut")
            End If
            If LocalStyleUsed_FadeOutCurve = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Fade Out Curve").Index, "ColumnStyle_FadeOutCurve")
            End If
            If LocalStyleUsed_Fades = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Fades").Index, "ColumnStyle_Fades")
            End If
            If LocalStyleUsed_Output = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Output").Index, "ColumnStyle_Output")
            End If
            If LocalStyleUsed_SurroundSpeaker = True Then
                ' The names differ here: the column key is "Surround", while the flag and style
                ' use SurroundSpeaker. Renaming either side alone would leave this column unstyled
                ' without any error.
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Surround").Index, "ColumnStyle_SurroundSpeaker")
            End If
            If LocalStyleUsed_Volume = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Volume").Index, "ColumnStyle_Volume")
            End If
            If LocalStyleUsed_Pan = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Pan").Index, "ColumnStyle_Pan")
            End If
            If LocalStyleUsed_Varispeed = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Varispeed").Index, "ColumnStyle_Varispeed")
            End If
            If LocalStyleUsed_PlayGroup = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Play Group").Index, "ColumnStyle_PlayGroup")
            End If
            If LocalStyleUsed_StopGroup = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Stop Group").Index, "ColumnStyle_StopGroup")
            End If
            If LocalStyleUsed_MidiIn = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Midi In").Index, "ColumnStyle_MidiIn")
            End If
            If LocalStyleUsed_MidiInChannel = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Midi In Channel").Index, "ColumnStyle_MidiInChannel")
            End If
            If LocalStyleUsed_MidiOut = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Midi Out").Index, "ColumnStyle_MidiOut")
            End If
            If LocalStyleUsed_MidiOutChannel = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Midi Out Channel").Index, "ColumnStyle_MidiOutChannel")
            End If
            If LocalStyleUsed_Midi = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Midi").Index, "ColumnStyle_Midi")
            End If
            If LocalStyleUsed_GPIOIn = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("GPIO In").Index, "ColumnStyle_GPIOIn")
            End If
            If LocalStyleUsed_GPIOOut = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("GPIO Out").Index, "ColumnStyle_GPIOOut")
            End If
            If LocalStyleUsed_GPIO = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("GPIO").Index, "ColumnStyle_GPIO")
            End If
            If LocalStyleUsed_MTCStartTime = True Then
                ' The flag is MTCStartTime, but the column key is "MTC Start" and the style is
                ' "ColumnStyle_MTCStart". The MTC stop entry below follows the same pattern.
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("MTC Start").Index, "ColumnStyle_MTCStart")
            End If
            If LocalStyleUsed_MTCStopTime = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("MTC Stop").Index, "ColumnStyle_MTCStop")
            End If
            If LocalStyleUsed_MTC = True Then
                ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("MTC").Index, "ColumnStyle_MTC")
            End If
        Next
        ' EndUpdate runs once after all 64 rows, so the grid redraws every changed column in a
        ' single pass.
        ChannelGrid.EndUpdate()
	End Sub

#End Region

End Module
