' Lets the user pick a border color for one column of the channel grid and applies it to that
' column's cells. ChangeColumnBorder opens a color dialog preset from row 1 of the column. When
' the user confirms, it writes the chosen color into the per-column style object selected by the
' column's name. The first time a column is customized, that style also gets its fore color, back
' color and font from GlobalGridStyle, and the column's LocalStyleUsed_ flag is set so later calls
' keep what the column already has. The named style is then assigned to rows 1 through 64 between
' BeginUpdate and EndUpdate, and the Sound column also re-marks rows whose sound name carries
' "(?)".
Option Explicit On
Option Strict Off

Imports C1.Win.C1FlexGrid

Partial Module Grid


    '---------------------------------------------
    '  Fenster um eine Farbe einzustellen wird geöffnet
    '    
    Public Sub ChangeColumnBorder(ByVal column As Integer)

        ' Any runtime error jumps to Err_DoIt, which ends the grid update. The same label is also
        ' reached by falling through after the row loop, so EndUpdate runs on both paths,
        ' including for errors raised before BeginUpdate.
        On Error GoTo Err_DoIt

        ' The column name, not its index, drives the Select Case below and is used again to look
        ' the column up in the row loop. A column whose Name matches no case falls into Case Else
        ' and nothing changes.
        Dim strColumnName As String = ChannelGrid.Cols(column).Name
        ' Stays empty unless a case matches. Every matching case sets it to the style name that
        ' the row loop later assigns to the cells of this column.
        Dim strStyleName As String = ""

        ' --- Farbe auswählen
        With MainForm.ColorDialog1
            ' The dialog opens fully expanded with custom colors allowed, so the user can return
            ' any color, not only the basic palette.
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            ' The dialog starts at the border color of row 1 of this column. Row 1 is used because
            ' the loop at the end gives rows 1 to 64 the same style.
            .Color = ChannelGrid.GetCellStyle(1, column).Border.Color
            ' Cancel returns before any style object or flag is touched and before BeginUpdate, so
            ' this path needs no EndUpdate.
            If .ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
        End With
        '-------------------------------------

        Select Case strColumnName

            'Column Key =================
            '============================
            Case "Key"
                ' Key shows the pattern every case follows: store the picked color on the column's
                ' own style object, record the style name the cells should get, and seed the rest
                ' of that style once. Example: the first change on Key finds LocalStyleUsed_Key
                ' False, copies fore, back and font from GlobalGridStyle and sets the flag. A
                ' second change finds the flag True and alters only the border, keeping any colors
                ' set on the column in between.
                ColumnStyle_Key.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Key"
                ' The copy from GlobalGridStyle runs only while the column has no local style yet,
                ' so earlier customizations of this column are not overwritten by the global
                ' values.
                If LocalStyleUsed_Key = False Then
                    ColumnStyle_Key.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Key.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Key.Font = GlobalGridStyle.Font
                End If
                ' Set whether or not the copy above ran, so every later call for Key skips the
                ' seeding and treats the column as locally styled.
                LocalStyleUsed_Key = True

                'Column Info =================
                '============================

            Case "Info"
                ' Info repeats the Key pattern unchanged. Only the style object, its name string
                ' and its flag differ.
                ColumnStyle_Info.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Info"
                If LocalStyleUsed_Info = False Then
                    ColumnStyle_Info.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Info.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Info.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Info = True

                'Column Progress ================
                '================================

            Case "Progress"
                ' Progress and the cases after it differ only in the object, name string and flag
                ' they touch. A new grid column needs its own case of this shape, or it falls to
                ' Case Else and keeps its look.
                ColumnStyle_Progress.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Progress"
                If LocalStyleUsed_Progress = False Then
                    ColumnStyle_Progress.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Progress.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Progress.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Progress = True


                'Column Level ==================
                '===============================

            Case "Level"
                ColumnStyle_Level.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Level"
                If LocalStyleUsed_Level = False Then
                    ColumnStyle_Level.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Level.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Level.Font = GlobalGridStyle.Font
                End If

                ' The flag is set after the seeding block, never inside it, so it ends True on
                ' both the first and every later call.
                LocalStyleUsed_Level = True


                'Column Sound =================
                '==============================

            Case "Sound"
                ' Sound also updates its style object here, but unlike the other columns it then
                ' has extra work: a separate missing-sound style and a per-row check in the final
                ' loop.
                ColumnStyle_Sound.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Sound"
                If LocalStyleUsed_Sound = False Then
                    ColumnStyle_Sound.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Sound.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Sound.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Sound = True

                ' Called after the Sound style and its flag are updated and before the row loop.
                ' That loop assigns "ColumnStyle_SoundIsMissing" to rows whose sound name contains
                ' "(?)".
                SetColumnStyle_SoundIsMissing()


                'Column Soundlist =================
                '==================================

            Case "Soundlist"
                ' Soundlist differs from the other cases. Its one-time seeding writes fore, back
                ' and font into the entries of lstSoundlistArray, and only BackColor goes onto
                ' ColumnStyle_Soundlist.
                ColumnStyle_Soundlist.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Soundlist"

                ' This counter is scoped to the Soundlist case. The row loop at the end declares
                ' its own.
                Dim i As Integer
                If LocalStyleUsed_Soundlist = False Then
                    For i = 1 To 64
                        ' Runs over indices 1 to 64, the same range as the row loop at the end.
                        ' Index 0 of the array is not touched here.
                        lstSoundlistArray(i).ForeColor = GlobalGridStyle.ForeColor
                        lstSoundlistArray(i).BackColor = GlobalGridStyle.BackColor
                        lstSoundlistArray(i).Font = GlobalGridStyle.Font
                    Next
                    ' Only the back color is copied onto the column style. Fore color and font for
                    ' this column are seeded on the list entries above instead.
                    ColumnStyle_Soundlist.BackColor = GlobalGridStyle.BackColor
                End If

                LocalStyleUsed_Soundlist = True

                ' Runs after the list entries and the flag are updated, so it works with the
                ' freshly seeded entries and the channel in SelectedChannel.
                SetSoundlistSelection(SelectedChannel)


                'Column Time =================
                '=============================

            Case "Time"
                ' Time repeats the pattern. Its label, object, name string and flag all share the
                ' same word.
                ColumnStyle_Time.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Time"
                If LocalStyleUsed_Time = False Then
                    ColumnStyle_Time.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Time.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Time.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Time = True


                'Column Countdown =================
                '==================================

            Case "Countdown"
                ColumnStyle_Countdown.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Countdown"
                If LocalStyleUsed_Countdown = False Then
                    ColumnStyle_Countdown.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Countdown.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Countdown.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Countdown = True


                'Column Length =====================
                '===================================

            Case "Length"
                ' Length, like Countdown above, changes only its own style. Neighbouring time
                ' columns keep their borders.
                ColumnStyle_Length.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Length"
                If LocalStyleUsed_Length = False Then
                    ColumnStyle_Length.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Length.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Length.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Length = True

                'Column Restart ===================
                '==================================

            Case "Restart"
                ColumnStyle_Restart.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Restart"
                If LocalStyleUsed_Restart = False Then
                    ColumnStyle_Restart.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Restart.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Restart.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Restart = True


                'Column Loop =======================
                '===================================

            Case "Loop"
                ' Loop follows the same steps. The flag stays True for the rest of the program run
                ' unless other code resets it.
                ColumnStyle_Loop.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Loop"
                If LocalStyleUsed_Loop = False Then
                    ColumnStyle_Loop.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Loop.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Loop.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Loop = True


                'Column Pause =====================
                '==================================

            Case "Pause"
                ColumnStyle_Pause.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Pause"
                If LocalStyleUsed_Pause = False Then
                    ColumnStyle_Pause.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Pause.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Pause.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Pause = True


                'Column Hold =======================
                '===================================

            Case "Hold"
                ColumnStyle_Hold.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Hold"
                If LocalStyleUsed_Hold = False Then
                    ColumnStyle_Hold.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Hold.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Hold.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Hold = True


                'Column Jump ======================
                '==================================

            Case "Jump"
                ColumnStyle_Jump.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Jump"
                If LocalStyleUsed_Jump = False Then
                    ColumnStyle_Jump.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Jump.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Jump.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Jump = True


                'Column Auto ======================
                '==================================

            Case "Auto"
                ColumnStyle_Auto.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Auto"
                If LocalStyleUsed_Auto = False Then
                    ColumnStyle_Auto.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Auto.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Auto.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Auto = True

                'Column RangeStart ================
                '===================================

            Case "Range Start"
                ' The case label has a space ("Range Start") while the style name string has none.
                ' The label must equal the grid column's Name, and the string is what the cells
                ' are assigned.
                ColumnStyle_RangeStart.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_RangeStart"
                If LocalStyleUsed_RangeStart = False Then
                    ColumnStyle_RangeStart.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_RangeStart.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_RangeStart.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_RangeStart = True

                'Column RangeEnd ================
                '===================================

            Case "Range End"
                ColumnStyle_RangeEnd.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_RangeEnd"
                If LocalStyleUsed_RangeEnd = False Then
                    ColumnStyle_RangeEnd.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_RangeEnd.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_RangeEnd.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_RangeEnd = True

                'Column Range ====================
                '=================================

            Case "Range"
                ' "Range" is matched as a whole name, so it never catches "Range Start" or "Range
                ' End". Each of the three has its own object and flag.
                ColumnStyle_Range.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Range"
                If LocalStyleUsed_Range = False Then
                    ColumnStyle_Range.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Range.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Range.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Range = True

                'Column FadeIn ================
                '===============================

            Case "Fade In"
                ColumnStyle_FadeIn.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_FadeIn"
                If LocalStyleUsed_FadeIn = False Then
                    ColumnStyle_FadeIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeIn.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_FadeIn = True

                'Column FadeInCurve ============
                '===============================

            Case "Fade In Curve"
                ' "Fade In Curve" is matched exactly and is separate from "Fade In" above, with
                ' its own style object and flag.
                ColumnStyle_FadeInCurve.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_FadeInCurve"
                If LocalStyleUsed_FadeInCurve = False Then
                    ColumnStyle_FadeInCurve.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeInCurve.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeInCurve.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_FadeInCurve = True

                'Column FadeOut ================
                '===============================

            Case "Fade Out"
                ColumnStyle_FadeOut.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_FadeOut"
                If LocalStyleUsed_FadeOut = False Then
                    ColumnStyle_FadeOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeOut.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_FadeOut = True

                'Column FadeOutCurve ===========
                '===============================

            Case "Fade Out Curve"
                ColumnStyle_FadeOutCurve.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_FadeOutCurve"
                If LocalStyleUsed_FadeOutCurve = False Then
                    ColumnStyle_FadeOutCurve.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_FadeOutCurve.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_FadeOutCurve.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_FadeOutCurve = True

                'Column Fades =================
                '==============================

            Case "Fades"
                ' Fades has its own style, independent of the four fade columns before it.
                ' Changing one leaves the others' borders as they were.
                ColumnStyle_Fades.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Fades"
                If LocalStyleUsed_Fades = False Then
                    ColumnStyle_Fades.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Fades.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Fades.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Fades = True

                'Column Output ================
                '==============================

            Case "Output"
                ColumnStyle_Output.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Output"
                If LocalStyleUsed_Output = False Then
                    ColumnStyle_Output.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Output.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Output.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Output = True

                'Surround speakers =============
                '==============================

            Case "Surround"
                ' The label "Surround" selects ColumnStyle_SurroundSpeaker. The style name string
                ' follows the object's name, not the label.
                ColumnStyle_SurroundSpeaker.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_SurroundSpeaker"
                If LocalStyleUsed_SurroundSpeaker = False Then
                    ColumnStyle_SurroundSpeaker.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_SurroundSpeaker.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_SurroundSpeaker.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_SurroundSpeaker = True

                'Column Volume ================
                '==============================

            Case "Volume"
                ColumnStyle_Volume.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Volume"
                If LocalStyleUsed_Volume = False Then
                    ColumnStyle_Volume.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Volume.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Volume.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Volume = True

                'Column Pan ===================
                '==============================

            Case "Pan"
                ColumnStyle_Pan.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Pan"
                If LocalStyleUsed_Pan = False Then
                    ColumnStyle_Pan.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Pan.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Pan.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Pan = True

                'Column Varispeed ============
                '=============================

            Case "Varispeed"
                ' Varispeed follows the pattern. As with the other columns, the seeding copies
                ' font as well as colors, so the column keeps the global font until changed
                ' elsewhere.
                ColumnStyle_Varispeed.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Varispeed"
                If LocalStyleUsed_Varispeed = False Then
                    ColumnStyle_Varispeed.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Varispeed.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Varispeed.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_Varispeed = True

                'Column Playgroup =============
                '=============================

            Case "Play Group"
                ' The label "Play Group" has a space, while the object, string and flag use
                ' "PlayGroup" without one.
                ColumnStyle_PlayGroup.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_PlayGroup"
                If LocalStyleUsed_PlayGroup = False Then
                    ColumnStyle_PlayGroup.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_PlayGroup.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_PlayGroup.Font = GlobalGridStyle.Font
                End If

                LocalStyleUsed_PlayGroup = True

                'Column Stopgroup ==============
                '=======================================

            Case "Stop Group"
                ColumnStyle_StopGroup.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_StopGroup"
                If LocalStyleUsed_StopGroup = False Then
                    ColumnStyle_StopGroup.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_StopGroup.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_StopGroup.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_StopGroup = True

                '======================================
                'Column MidiInChannel ===============
                '======================================

            Case "Midi In"
                ColumnStyle_MidiIn.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MidiIn"
                If LocalStyleUsed_MidiIn = False Then
                    ColumnStyle_MidiIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiIn.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MidiIn = True

            ' "Midi In" and "Midi In Channel" are separate cases with separate style objects and
            ' flags. A Case label matches only the whole name, so the longer name never falls into
            ' "Midi In".
            Case "Midi In Channel"
                ColumnStyle_MidiInChannel.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MidiInChannel"
                If LocalStyleUsed_MidiInChannel = False Then
                    ColumnStyle_MidiInChannel.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiInChannel.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiInChannel.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MidiInChannel = True


                'Column MidiOutChannel ========
                '===============================

            Case "Midi Out"
                ColumnStyle_MidiOut.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MidiOut"
                If LocalStyleUsed_MidiOut = False Then
                    ColumnStyle_MidiOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiOut.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MidiOut = True

            Case "Midi Out Channel"
                ColumnStyle_MidiOutChannel.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MidiOutChannel"
                If LocalStyleUsed_MidiOutChannel = False Then
                    ColumnStyle_MidiOutChannel.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MidiOutChannel.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MidiOutChannel.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MidiOutChannel = True

            ' The plain "Midi" column has its own style, independent of the Midi In and Midi Out
            ' ones.
            Case "Midi"
                ColumnStyle_Midi.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_Midi"
                If LocalStyleUsed_Midi = False Then
                    ColumnStyle_Midi.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_Midi.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_Midi.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_Midi = True

                'Column Gpio In
                '=======================================
            Case "GPIO In"
                ColumnStyle_GPIOIn.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_GPIOIn"
                If LocalStyleUsed_GPIOIn = False Then
                    ColumnStyle_GPIOIn.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIOIn.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIOIn.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_GPIOIn = True

                'Column Gpio Out ===================
                '=====================================

            Case "GPIO Out"
                ColumnStyle_GPIOOut.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_GPIOOut"
                If LocalStyleUsed_GPIOOut = False Then
                    ColumnStyle_GPIOOut.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIOOut.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIOOut.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_GPIOOut = True

                'Column Gpio ================
                '===========================

            Case "GPIO"
                ' GPIO, GPIO In and GPIO Out each keep their own style and flag. Choosing a border
                ' for one does not touch the other two.
                ColumnStyle_GPIO.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_GPIO"
                If LocalStyleUsed_GPIO = False Then
                    ColumnStyle_GPIO.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_GPIO.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_GPIO.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_GPIO = True

                'Column Mtc Start ===============
                '================================
            Case "MTC Start"
                ' The style name string here is "ColumnStyle_MTCStart", not the object's name
                ' ColumnStyle_MTCStartTime. The row loop assigns cells by this string, so the
                ' string, not the object's name, decides which style the MTC Start cells get.
                ColumnStyle_MTCStartTime.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MTCStart"
                If LocalStyleUsed_MTCStartTime = False Then
                    ColumnStyle_MTCStartTime.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTCStartTime.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTCStartTime.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MTCStartTime = True

                'Column Mtc Stop ===================
                '====================================

            Case "MTC Stop"
                ' As with MTC Start, the string "ColumnStyle_MTCStop" differs from the object name
                ' ColumnStyle_MTCStopTime, and the flag keeps the Time suffix.
                ColumnStyle_MTCStopTime.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MTCStop"
                If LocalStyleUsed_MTCStopTime = False Then
                    ColumnStyle_MTCStopTime.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTCStopTime.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTCStopTime.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MTCStopTime = True

                'Column Mtc ===================
                '==============================
            Case "MTC"
                ' MTC is the last named case. Its string, object and flag all use the same word.
                ColumnStyle_MTC.Border.Color = MainForm.ColorDialog1.Color
                strStyleName = "ColumnStyle_MTC"
                If LocalStyleUsed_MTC = False Then
                    ColumnStyle_MTC.ForeColor = GlobalGridStyle.ForeColor
                    ColumnStyle_MTC.BackColor = GlobalGridStyle.BackColor
                    ColumnStyle_MTC.Font = GlobalGridStyle.Font
                End If
                LocalStyleUsed_MTC = True

            ' A column not listed keeps its look. The sub returns before BeginUpdate, with no
            ' style or flag changed, so no EndUpdate is needed.
            Case Else
                Exit Sub

        End Select


        ' ------ Alle Sätze aktualiseren
        ChannelGrid.BeginUpdate()
        ' Rows 1 through 64 all receive the same named style, and row 0 is not touched. Example:
        ' picking red on "Pan" makes ColumnStyle_Pan's border red and assigns "ColumnStyle_Pan" to
        ' cells (1, Pan) through (64, Pan).
        For i As Integer = 1 To 64
            ' The column index is looked up again by name on each row instead of reusing the
            ' column parameter. The cells therefore come from the column whose Name matched the
            ' case above.
            ChannelGrid.SetCellStyle(i, ChannelGrid.Cols(strColumnName).Index, strStyleName)
            ' Only the Sound style needs the per-row check below. For every other style this loop
            ' does nothing beyond the assignment above.
            If strStyleName = "ColumnStyle_Sound" Then
                'gibts Sound auf Platte?
                ' A sound name containing "(?)" marks a sound not found on disk. This runs after
                ' the Sound style was set on the line above, so the missing style replaces it and
                ' the marker stays visible.
                If Convert.ToString(ChannelGrid(i, "Sound")).Contains("(?)") Then
                    ChannelGrid.SetCellStyle(i, ChannelGrid.Cols("Sound").Index, "ColumnStyle_SoundIsMissing")
                End If
            End If
        Next

' Reached when the loop finishes and on any error.
Err_DoIt:
        ' EndUpdate resumes the painting suspended by BeginUpdate, so the 64 style assignments
        ' appear together.
        ChannelGrid.EndUpdate()

    End Sub


End Module
