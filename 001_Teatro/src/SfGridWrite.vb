Imports Syncfusion.Windows.Forms.Grid

''' <summary>
''' Every Set_ routine addresses MainForm.SfGrid with the channel (1 to 64) as the row and one of
''' the SfG_ fields below as the column.
''' </summary>
Module SfGridWrite

#Region "Expressions, objects and data"

    ''' <summary>
    ''' Some routines write the row header as literal column 0, while Set_Status writes
    ''' SfG_Channelnumber. Both reach the same cells only while the "Channelnumber" tag sits in
    ''' column 0.
    ''' </summary>
    Public SfG_Channelnumber As Integer
    Public SfG_Key As Integer

    ' Overview of the grid functions and the allocation of the grid elements:
    '
    '      ------------------------------------------------------------------------------------------------------------------ GRID [BOX_1]
    ' 1.   -  | Ch |Key | Status | Info | Time | Level | Progressb. | Play-B | Pause-B | Stop-B | Rewind-B | Forward-B | Prev-B | Next-B |
    ' 2.   -   | 01 | F1 | lmfao.mp3 | Play | Up&away | 00:02:48.00 | ´´´´´´´´´´ |  ...  | í I í | > | << | >> | |< | >| 
    '

    Public SfG_Status As Integer
    Public SfG_Info As Integer
    Public SfG_Progress As Integer
    Public SfG_Level As Integer

    Public SfG_Playbutton As Integer
    Public SfG_Pausebutton As Integer
    Public SfG_Stopbutton As Integer
    Public SfG_Rewindbutton As Integer
    Public SfG_Forwardbutton As Integer
    Public SfG_Previousbutton As Integer
    Public SfG_Nextbutton As Integer

    '
    '      ----------------------------------------------------------------------------------- SOUND MANAGEMENT GRID [BOX_2]
    ' 1.   - | Ch |Key |Preview-B | Cue-B | Sound | Soundlist | File-B |
    ' 2.   -  | 01 | F1 | Preview | Cue | lmfao.mp3 | Teatro Demo.mp3; lmfao.mp3 |  ...  | 
    '

    Public SfG_Previewbutton As Integer
    Public SfG_Cuebutton As Integer
    Public SfG_Sound As Integer
    Public SfG_Soundlist As Integer
    Public SfG_Filebutton As Integer

    '
    '      -------------------------------------------------------------------------------------------TIMER SETTING GRID [BOX_3, 4, 5] 
    ' 1.   - | Ch |Key | Time | ContDwn | Length | > (P) | ?> (™) | >| | [] | > | << | >> | |< | >| 
    ' 2.   -  | 01 | F1 | 00:00:01.0 | 00:05:00 | 00:02:48.0 | þ | o | o | o | o | ...... | ... | ... |
    '      -------------------------------------------------------------------------------------- LOOP RANGE SETTING GRID [BOX_3, 4, 5]
    ' 1.   - | Ch |Key | RANGE START | RANGE END | Range Preview | Range |
    ' 2.   -  | 09 | F9 | +00:00:00.0 | 00:03:44.8 | .......... | þ |   
    '      -------------------------------------------------------------------------------------- FADE SETTING GRID [BOX_7]
    ' 1.   - | Ch |Key | Fade In | Fade In Curve | Fade Out | Fade Out Curve | Fades |
    ' 2.   -  | 09 | F9 | -00:00:04.8 | Lin. | -00:00:04.8 | Lin. | þ |
    '      ---------------------------------------------------------------------------------------- SOUND OUTPUT GRID [BOX_8]
    ' 1.   - | Ch |Key | Output | Surround | Volume | Pan | Vari |
    ' 2.   -  | 01 | F1 | TASCAM US-16x08 | L/R+|-0.0db | L/R+|-0.0db | 0.0% |


    Public SfG_Time As Integer
    Public SfG_Countdown As Integer
    Public SfG_Length As Integer

    Public SfG_Restart As Integer
    Public SfG_Loop As Integer
    Public SfG_Pause As Integer
    Public SfG_Hold As Integer
    Public SfG_Jump As Integer
    Public SfG_Auto As Integer

    Public SfG_RangeStart As Integer
    Public SfG_RangeEnd As Integer
    Public SfG_Range As Integer

    Public SfG_FadeIn As Integer
    Public SfG_FadeInCurve As Integer
    Public SfG_FadeOut As Integer
    Public SfG_FadeOutCurve As Integer
    Public SfG_Fades As Integer

    Public SfG_Output As Integer
    Public SfG_Surround As Integer
    Public SfG_Volume As Integer
    Public SfG_Pan As Integer
    Public SfG_Varispeed As Integer

    Public SfG_PlayGroup As Integer
    Public SfG_StopGroup As Integer

    '
    '      ------------------------------------------------------------------------------------------------------ MIDI GRID [BOX_9]
    ' 1.   - | Ch |Key | MIDI In | MCh | MIDI Out | MCh | MIDI |
    ' 2.   -  | 01 | F1 | Play Cue-B-z | 01 | Play Cue-B-z | 01 | þ |
    '

    Public SfG_MidiIn As Integer
    Public SfG_MidiInChannel As Integer
    Public SfG_MidiOut As Integer
    Public SfG_MidiOutChannel As Integer
    Public SfG_Midi As Integer

    '
    '      ----------------------------------------------------------------------------------------------------- GPIO and MTC GRID [BOX_10]
    ' 1.   - | Ch |Key | GPIO In | GPIO Out | GPIO | MTC-start | MTC-stop | MTC |
    ' 2.   -  | 01 | F1 | 0 | þoooooooo | þ | 00:01:07.0 | o | o | o |

    Public SfG_GPIOIn As Integer
    Public SfG_GPIOOut As Integer
    Public SfG_GPIO As Integer

    Public SfG_MTCStart As Integer
    Public SfG_MTCStop As Integer
    Public SfG_MTC As Integer

#End Region

#Region "Grid setup functions"

    ''' <summary>
    ''' Must run before any Set_ routine. Until then every SfG_ index is 0, and all writes land in
    ''' column 0.
    ''' </summary>
    Public Sub Get_Column_Indexes()

        ' Loops through the index and searches for the corresponding parameter keyword in the column header tag
        '
        For i As Integer = 0 To 52
            ' Reads the tag of header row 1 in columns 0 to 52 and matches it exactly against each
            ' name. "Range" and "Range Start" are separate labels. A tag that matches no case
            ' leaves its index unchanged, and all indexes start at 0.
            Select Case MainForm.SfGrid(1, i).Tag.ToString

                Case "Channelnumber"
                    SfG_Channelnumber = i
                Case "Key"
                    SfG_Key = i

                Case "Status"
                    SfG_Status = i
                Case "Info"
                    SfG_Info = i
                Case "Progress"
                    SfG_Progress = i
                Case "Level"
                    SfG_Level = i

                Case "_Play"
                    SfG_Playbutton = i
                Case "_Pause"
                    SfG_Pausebutton = i
                Case "_Stop"
                    SfG_Stopbutton = i
                Case "_Rewind"
                    SfG_Rewindbutton = i
                Case "_Forward"
                    SfG_Forwardbutton = i
                Case "_Previous"
                    SfG_Previousbutton = i
                Case "_Next"
                    SfG_Nextbutton = i

                Case "Preview"
                    SfG_Previewbutton = i
                Case "Cue"
                    SfG_Cuebutton = i

                Case "Sound"
                    SfG_Sound = i
                Case "Soundlist"
                    SfG_Soundlist = i
                Case "File"
                    SfG_Filebutton = i

                Case "Time"
                    SfG_Time = i
                Case "Countdown"
                    SfG_Countdown = i
                Case "Length"
                    SfG_Length = i

                Case "Restart"
                    SfG_Restart = i
                Case "Loop"
                    SfG_Loop = i
                Case "Pause"
                    SfG_Pause = i
                Case "Hold"
                    SfG_Hold = i
                Case "Jump"
                    SfG_Jump = i
                Case "Auto"
                    SfG_Auto = i

                Case "Range Start"
                    SfG_RangeStart = i
                Case "Range End"
                    SfG_RangeEnd = i
                Case "Range"
                    SfG_Range = i


                Case "Fade In"
                    SfG_FadeIn = i
                Case "Fade In Curve"
                    SfG_FadeInCurve = i
                Case "Fade Out"
                    SfG_FadeOut = i
                Case "Fade Out Curve"
                    SfG_FadeOutCurve = i
                Case "Fades"
                    SfG_Fades = i

                Case "Output"
                    SfG_Output = i

                Case "Surround"
                    SfG_Surround = i

                Case "Volume"
                    SfG_Volume = i
                Case "Pan"
                    SfG_Pan = i
                Case "Vari"
                    SfG_Varispeed = i

                Case "Play Group"
                    SfG_PlayGroup = i
                Case "Stop Group"
                    SfG_StopGroup = i

                Case "MIDI In"
                    SfG_MidiIn = i
                Case "MIDI In Channel"
                    SfG_MidiInChannel = i
                Case "MIDI Out"
                    SfG_MidiOut = i
                Case "MIDI Out Channel"
                    SfG_MidiOutChannel = i
                Case "MIDI"
                    SfG_Midi = i

                Case "GPIO In"
                    SfG_GPIOIn = i
                Case "GPIO Out"
                    SfG_GPIOOut = i
                Case "GPIO"
                    SfG_GPIO = i

                Case "MTC Start"
                    SfG_MTCStart = i
                Case "MTC Stop"
                    SfG_MTCStop = i
                Case "MTC"
                    SfG_MTC = i

            End Select
        Next

    End Sub

#End Region

#Region "Set and clear grid elements"

    Public Sub Set_CueIn(channel As Short, position As Double)

        ' Only a position above 0 shows the start-at-cue indicator. 0 and negative positions show
        ' the neutral one.
        If position > 0 Then
            MainForm.SfGrid(channel, SfG_Cuebutton).Description = "a" ' set preview SfGrid smiley face to "Start at Cue" (optic indicator)
        Else
            MainForm.SfGrid(channel, SfG_Cuebutton).Description = "6" ' set preview SfGrid smiley face to neutral (optic indicator)
        End If

    End Sub

    Public Sub Set_Soundname(channel As Short, soundname As String)

        Dim style As GridStyleInfo = MainForm.SfGrid.Model(channel, SfG_Sound)

        MainForm.SfGrid(channel, SfG_Sound).Text = soundname

        ' The " (?)" suffix is added by the soundlist fill routines for offline files without ">".
        ' Such names are shown in red, and all other names in black.
        If soundname.Contains("(?)") Then
            style.TextColor = Color.Red
        Else
            style.TextColor = Color.Black
        End If

    End Sub

    Public Sub Set_Info(channel As Short, info As String)

        MainForm.SfGrid(channel, SfG_Info).Text = info

    End Sub

    Public Sub Set_Status(channel As Short, status As String)

        ' Set and clear the play and pause buttons that shows the current player state
        '
        Select Case status

            Case "-"

                MainForm.SfGrid(channel, SfG_Status).TextColor = System.Drawing.Color.Black
                MainForm.SfGrid(channel, SfG_Status).BackColor = T5_GridDefaultBackColor
                MainForm.SfGrid(channel, SfG_Status).Text = "-"

            Case "Error"

                MainForm.SfGrid(channel, SfG_Status).TextColor = System.Drawing.Color.Red
                MainForm.SfGrid(channel, SfG_Status).BackColor = T5_GridDefaultBackColor
                If UILanguage = "english" Then
                    MainForm.SfGrid(channel, SfG_Status).Text = "File Error!"
                Else
                    MainForm.SfGrid(channel, SfG_Status).Text = "Dateifehler!"
                End If

            ' The row header is only recolored in range mode for channels inside the range.
            ' Channels outside the range keep their current header colors.
            Case "Ready"

                ' Reset label colors
                '
                MainForm.SfGrid(channel, SfG_Playbutton).TextColor = T5_ButtonTextColor
                MainForm.SfGrid(channel, SfG_Pausebutton).TextColor = T5_ButtonTextColor
                MainForm.SfGrid(channel, SfG_Status).TextColor = Color.Green

                MainForm.SfGrid(channel, SfG_Status).BackColor = T4_GrayBlue

                ' Status on rowheader display section
                '
                If Preferences.chkShowStatusOnRowheader.Checked Then
                    If SfGrid_RangeIsActive Then
                        If channel >= SfGrid_EditSelectionStart And channel <= SfGrid_EditSelectionEnd Then
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = T4_ChannelSelectionColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.White
                        End If
                    Else
                        If channel = SelectedChannel Then
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = T4_ChannelSelectionColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.White
                        Else
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = SfGridRowHeaderStyle.TextColor
                        End If
                    End If

                    End If

                If UILanguage = "english" Then
                    MainForm.SfGrid(channel, SfG_Status).Text = "Ready"
                Else
                    MainForm.SfGrid(channel, SfG_Status).Text = "Bereit"
                End If

            ' Neutral clears the status text and background but leaves the text color as it was.
            Case "Neutral"

                MainForm.SfGrid(channel, SfG_Playbutton).TextColor = T5_ButtonTextColor
                MainForm.SfGrid(channel, SfG_Pausebutton).TextColor = T5_ButtonTextColor

                MainForm.SfGrid(channel, SfG_Status).BackColor = T5_GridDefaultBackColor
                MainForm.SfGrid(channel, SfG_Status).Text = ""

                ' Status on rowheader display section
                '
                If Preferences.chkShowStatusOnRowheader.Checked Then
                    If SfGrid_RangeIsActive Then
                        If channel >= SfGrid_EditSelectionStart And channel <= SfGrid_EditSelectionEnd Then
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = T4_ChannelSelectionColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.White
                        End If
                    Else
                        If channel = SelectedChannel Then
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = T4_ChannelSelectionColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.White
                        Else
                            MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
                            MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = SfGridRowHeaderStyle.TextColor
                        End If
                    End If

                End If


            Case "Play"

                MainForm.SfGrid(channel, SfG_Playbutton).TextColor = Color.MediumAquamarine
                MainForm.SfGrid(channel, SfG_Pausebutton).TextColor = T5_ButtonTextColor

                    MainForm.SfGrid(channel, SfG_Status).TextColor = Color.Black
                    MainForm.SfGrid(channel, SfG_Status).BackColor = Color.MediumAquamarine

                ' Status on rowheader display section
                '
                If Preferences.chkShowStatusOnRowheader.Checked Then
                    MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = Color.MediumAquamarine
                    MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.Black
                End If

                If UILanguage = "english" Then
                    MainForm.SfGrid(channel, SfG_Status).Text = "Playing"
                Else
                    MainForm.SfGrid(channel, SfG_Status).Text = "Spielt"
                End If

            Case "Pause"

                MainForm.SfGrid(channel, SfG_Playbutton).TextColor = T5_ButtonTextColor
                MainForm.SfGrid(channel, SfG_Pausebutton).TextColor = Color.Orange

                    MainForm.SfGrid(channel, SfG_Status).BackColor = Color.Orange
                    MainForm.SfGrid(channel, SfG_Status).TextColor = Color.Black

                ' Status on rowheader display section
                '
                If Preferences.chkShowStatusOnRowheader.Checked Then
                    MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = Color.Orange
                    MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.Black
                End If

                If UILanguage = "english" Then
                    MainForm.SfGrid(channel, SfG_Status).Text = "Paused"
                Else
                    MainForm.SfGrid(channel, SfG_Status).Text = "Pausiert"
                End If

            ' End marks only the play button and leaves the pause button color unchanged. The
            ' status cell shows the countdown number instead of a word.
            Case "End"

                MainForm.SfGrid(channel, SfG_Playbutton).TextColor = Color.Red

                MainForm.SfGrid(channel, SfG_Status).BackColor = Color.Red

                MainForm.SfGrid(channel, SfG_Status).TextColor = Color.Black

                ' Status on rowheader display section
                '
                Dim countdown As Integer = CInt(ADJS_GetPlaybackCountdownString(channel, False, False).Substring(3))
                MainForm.SfGrid(channel, SfG_Status).Text = countdown.ToString
                If Preferences.chkShowStatusOnRowheader.Checked Then
                    MainForm.SfGrid(channel, SfG_Channelnumber).BackColor = Color.Red
                    MainForm.SfGrid(channel, SfG_Channelnumber).TextColor = Color.Black
                End If

        End Select

    End Sub

    Public Sub Set_Time(channel As Short, time As String)

        ' Set the play timer display and the corresponding tool bar labels
        '
        MainForm.SfGrid(channel, SfG_Time).Text = time

    End Sub

    Public Sub Set_Countdown(channel As Short, countdown As String)

        MainForm.SfGrid(channel, SfG_Countdown).Text = countdown

    End Sub

    Public Sub Set_Length(channel As Short, length As String)

        MainForm.SfGrid(channel, SfG_Length).Text = length

    End Sub

    Public Sub Set_Progressbar(channel As Short, percent As Integer)

        ' Fill the sound progress indicator corresponding to the timer values
        '
        MainForm.SfGrid(channel, SfG_Progress).ProgressBar.ProgressValue = percent

    End Sub

    Public Sub Set_Restart(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Restart).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Restart).Text = "o"
        End If

    End Sub

    Public Sub Set_Loop(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Loop).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Loop).Text = "o"
        End If

    End Sub

    Public Sub Set_Pause(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Pause).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Pause).Text = "o"
        End If

    End Sub

    Public Sub Set_Hold(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Hold).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Hold).Text = "o"
        End If

    End Sub

    Public Sub Set_Jump(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Jump).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Jump).Text = "o"
        End If

    End Sub

    Public Sub Set_Auto(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Auto).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Auto).Text = "o"
        End If

    End Sub

    Public Sub Set_RangeStart(channel As Short, time As String)

        MainForm.SfGrid(channel, SfG_RangeStart).Text = time

    End Sub

    Public Sub Set_RangeEnd(channel As Short, time As String)

        MainForm.SfGrid(channel, SfG_RangeEnd).Text = time

    End Sub

    Public Sub Set_Range(channel As Short, state As Boolean)

        If state Then
            MainForm.SfGrid(channel, SfG_Range).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Range).Text = "o"
        End If

    End Sub

    Public Sub Set_FadeIn(channel As Short, value As String)


        MainForm.SfGrid(channel, SfG_FadeIn).Text = value

    End Sub

    Public Sub Set_FadeOut(channel As Short, value As String)

        MainForm.SfGrid(channel, SfG_FadeOut).Text = value

    End Sub


    Public Sub Set_FadeInCurve(channel As Short, value As String)

        MainForm.SfGrid(channel, SfG_FadeInCurve).Text = value

    End Sub

    Public Sub Set_FadeOutCurve(channel As Short, value As String)

        MainForm.SfGrid(channel, SfG_FadeOutCurve).Text = value

    End Sub

    Public Sub Set_Fades(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Fades).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Fades).Text = "o"
        End If

    End Sub

    Public Sub Set_Output(channel As Short, outputname As String)

        MainForm.SfGrid(channel, SfG_Output).Text = ConvertDeviceNameToDisplayName(outputname)

    End Sub

    Public Sub Set_SurroundSpeaker(channel As Short, speaker_index As Integer)

        Dim value As String = ""

        ' Indexes 0 to 3 are stereo pairs and 4 to 11 are mono speakers. Any other index blanks
        ' the cell.
        Select Case speaker_index
            Case 0
                value = "Front (Stereo)"
            Case 1
                value = "Rear (Stereo)"
            Case 2
                value = "Center/LFE (Stereo)"
            Case 3
                value = "Rear Center (Stereo)"
            Case 4
                value = "Front-Left (Mono)"
            Case 5
                value = "Front-Right (Mono)"
            Case 6
                value = "Rear-Left (Mono)"
            Case 7
                value = "Rear-Right (Mono)"
            Case 8
                value = "Center (Mono)"
            Case 9
                value = "LFE/SUB (Mono)"
            Case 10
                value = "Rear Center-Left (Mono)"
            Case 11
                value = "Rear Center-Right (Mono)"
        End Select

        MainForm.SfGrid(channel, SfG_Surround).Text = value

    End Sub

    Public Sub Set_Volume(channel As Short, volume As Single)

        ' -100 is shown as "inf.". Any other value is appended to "dB", so -6.5 shows as "-6.5dB".
        If volume = -100 Then
            MainForm.SfGrid(channel, SfG_Volume).Text = "inf."
        Else
            MainForm.SfGrid(channel, SfG_Volume).Text = volume & "dB"
        End If

    End Sub

    Public Sub Set_Pan(channel As Short, pan As Integer)

        ' 25 shows "R25", -30 shows "L30", and 0 shows "C".
        If pan > 0 Then
            MainForm.SfGrid(channel, SfG_Pan).Text = "R" & pan
        ElseIf pan = 0 Then
            MainForm.SfGrid(channel, SfG_Pan).Text = "C"
        ElseIf pan < 0 Then
            MainForm.SfGrid(channel, SfG_Pan).Text = "L" & -pan
        End If

    End Sub

    Public Sub Set_VariSpeed(channel As Short, value As Integer)

        ' The value is followed by a percent sign, so 0 shows "0%".
        MainForm.SfGrid(channel, SfG_Varispeed).Text = value & "%"

    End Sub

    Public Sub Set_PlayGroup(channel As Short, value As String)

        MainForm.SfGrid(channel, SfG_PlayGroup).Text = value

    End Sub

    Public Sub Set_StopGroup(channel As Short, value As String)

        MainForm.SfGrid(channel, SfG_StopGroup).Text = value

    End Sub

    Public Sub Set_MidiInNote(channel As Short, value As Byte)

        Select Case value
            ' 255 means no note, 200 selects Matrix and 210 selects AutoSel.
            Case 255
                MainForm.SfGrid(channel, SfG_MidiIn).Text = "-"
            Case 200
                MainForm.SfGrid(channel, SfG_MidiIn).Text = "Matrix"
            Case 210
                MainForm.SfGrid(channel, SfG_MidiIn).Text = "AutoSel"
            ' Notes 0 to 127 are read one place further on, so note 60 shows element 61. Values
            ' 128 to 254 other than 200 and 210 leave the cell unchanged.
            Case 0 To 127
                MainForm.SfGrid(channel, SfG_MidiIn).Text = SfGridMidiInNoteCollection(value + 1)
        End Select

    End Sub

    Public Sub Set_MidiInChannel(channel As Short, value As Byte)

        ' The Byte is converted to text without padding, so channel 1 shows "1".
        MainForm.SfGrid(channel, SfG_MidiInChannel).Text = value

    End Sub

    Public Sub Set_MidiOutNote(channel As Short, value As Byte)

        ' Output has no 210 case. Values outside 0 to 127, 200 and 255 leave the cell unchanged.
        Select Case value
            Case 255
                MainForm.SfGrid(channel, SfG_MidiOut).Text = "-"
            Case 200
                MainForm.SfGrid(channel, SfG_MidiOut).Text = "Matrix"
            Case 0 To 127
                MainForm.SfGrid(channel, SfG_MidiOut).Text = SfGridMidiOutNoteCollection(value + 1)
        End Select

    End Sub

    Public Sub Set_MidiOutChannel(channel As Short, value As Byte)

        MainForm.SfGrid(channel, SfG_MidiOutChannel).Text = value

    End Sub

    Public Sub Set_Midi(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_Midi).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_Midi).Text = "o"
        End If

    End Sub

    Public Sub Set_MTCStartTime(channel As Short, value As Integer)

        MainForm.SfGrid(channel, SfG_MTCStart).Text = ConvertFramesToTimeString(value)

    End Sub

    Public Sub Set_MTCStopTime(channel As Short, value As Integer)

        MainForm.SfGrid(channel, SfG_MTCStop).Text = ConvertFramesToTimeString(value)

    End Sub

    Public Sub Set_MTC(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_MTC).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_MTC).Text = "o"
        End If

    End Sub

    Public Sub Set_GPIOIn(channel As Short, input As String)

        MainForm.SfGrid(channel, SfG_GPIOIn).Text = input

    End Sub

    Public Sub Set_GPIOOut(channel As Short, output As String)

        MainForm.SfGrid(channel, SfG_GPIOOut).Text = output

    End Sub

    Public Sub Set_GPIO(channel As Short, state As Boolean)

        ' [x] / [ ] dependant on the check boxes in the context menu
        '
        If state Then
            MainForm.SfGrid(channel, SfG_GPIO).Text = "þ"
        Else
            MainForm.SfGrid(channel, SfG_GPIO).Text = "o"
        End If

    End Sub


#End Region

#Region "Grid interaction functions"

    Public Sub SfGrid_Fill_Grid_With_OutputNames()

        ' An engine other than ASIO, WDM or WASAPI leaves the output collection unchanged.
        Select Case ADJS_AudioEngine

            Case "ASIO"
                SfGrid_Fill_OutputCollection_With_ASIO_ChannelPairNames()

            Case "WDM"
                SfGrid_Fill_OutputCollection_With_WDM_ChannelNames()

            Case "WASAPI"
                SfGrid_Fill_OutputCollection_With_WASAPI_ChannelNames()
        End Select

    End Sub

    Public Sub SfGrid_Fill_OutputCollection_With_ASIO_ChannelPairNames()

        SfGridOutputCollection.Clear()

        Try

            ' Only outputs whose display state is set appear in the drop-down. Every channel is
            ' still reset to output 0.
            Dim c As Integer = ZENNENO_ChannelPairName.Count - 1
            For i As Integer = 0 To c
                If ZENNENO_SoundDeviceDisplayState(i) Then
                    SfGridOutputCollection.Add(ZENNENO_SoundDeviceDisplayName(i))
                End If
            Next

            For channel As Short = 1 To 64
                ' The grid receives the display name, while the buffer stores the channel pair
                ' name.
                Set_Output(channel, ZENNENO_SoundDeviceDisplayName(0))
                Preset_TempBuffer.SoundDeviceName(channel) = ZENNENO_ChannelPairName(0)
            Next

        Catch
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub


    Public Sub SfGrid_Fill_OutputCollection_With_WDM_ChannelNames()

        SfGridOutputCollection.Clear()

        Try
            Dim c As Integer = Preferences.SfOutputDeviceNamesGrid.RowCount
            ' Rows start at 1. Column 1 holds the enable flag, column 2 the device name stored in
            ' the buffer, and column 3 the name shown in the grid.
            For i As Integer = 1 To c
                If CBool(Preferences.SfOutputDeviceNamesGrid(i, 1).CellValue) Then
                    SfGridOutputCollection.Add(Preferences.SfOutputDeviceNamesGrid(i, 3).Text)
                End If
            Next
            For channel As Short = 1 To 64
                ' Row 1 is the default output for all 64 channels, whether or not it is enabled.
                Set_Output(channel, Preferences.SfOutputDeviceNamesGrid(1, 3).Text)
                Preset_TempBuffer.SoundDeviceName(channel) = Preferences.SfOutputDeviceNamesGrid(1, 2).Text
            Next
        Catch
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub

    Public Sub SfGrid_Fill_OutputCollection_With_WASAPI_ChannelNames()

        SfGridOutputCollection.Clear()

        Try
            Dim c As Integer = Preferences.SfOutputDeviceNamesGrid.RowCount
            For i As Integer = 1 To c
                If CBool(Preferences.SfOutputDeviceNamesGrid(i, 1).CellValue) Then
                    SfGridOutputCollection.Add(Preferences.SfOutputDeviceNamesGrid(i, 3).Text)
                End If
            Next

            For channel As Short = 1 To 64
                Set_Output(channel, Preferences.SfOutputDeviceNamesGrid(1, 3).Text)
                Preset_TempBuffer.SoundDeviceName(channel) = Preferences.SfOutputDeviceNamesGrid(1, 2).Text
            Next
        Catch
            ResetAudioDeviceUserConfiguration()
        End Try

    End Sub

    Public Sub SfGrid_Mark_Channel(channel As Short)

        ' With Ctrl held, or a range active, the single-row mark is skipped so that it does not
        ' overwrite the range highlight.
        If My.Computer.Keyboard.CtrlKeyDown Then Exit Sub
        If SfGrid_RangeIsActive Then Exit Sub

        ' Reset the previous selected grid row to the default background colour
        '
        MainForm.SfGrid(SfGrid_Previous_Row_Selection, 0).BackColor = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
        MainForm.SfGrid(SfGrid_Previous_Row_Selection, 0).TextColor = SfGridRowHeaderStyle.TextColor
        '
        ' Then color the new selected row grid cells
        '
        MainForm.SfGrid(channel, 0).BackColor = T4_ChannelSelectionColor
        MainForm.SfGrid(channel, 0).TextColor = Color.White

        ' Always memorize last row selection
        '
        SfGrid_Previous_Row_Selection = channel

    End Sub

    Public Sub SfGrid_Mark_Grid_Range(from_row As Integer, to_row As Integer)

        ' Orders the bounds so that from_row is never greater than to_row. Set_Status compares
        ' channels against these bounds in that order.
        If to_row < from_row Then Swap(from_row, to_row)
        If from_row = to_row Then SfGrid_Remove_Grid_Range_Mark()

        ' Reset old cell selection
        '
        Dim style As New GridStyleInfo
        With style
            .BackColor = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
            .TextColor = SfGridRowHeaderStyle.TextColor
        End With
        ' Resets column 0 of all 64 rows first, so a smaller new range does not leave rows of an
        ' older range highlighted. The same style object is then reused for the new colors.
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, 64, 0), style)

        ' Color new cell selection
        '
        With style
            .BackColor = T4_ChannelSelectionColor
            .TextColor = Color.White
        End With
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(from_row, 0, to_row, 0), style)
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(from_row, 0, to_row, 0))

        ' These bounds and the active flag are read by Set_Status and Copy_Setting_To_Range.
        ' SfGrid_Mark_Channel is also blocked while the flag is set.
        SfGrid_EditSelectionStart = from_row
        SfGrid_EditSelectionEnd = to_row
        SfGrid_RangeIsActive = True

    End Sub

    Public Sub SfGrid_Remove_Grid_Range_Mark()

        ' Reset old cell selection
        '
        Dim style As New GridStyleInfo
        With style
            .BackColor = MainForm.SfGrid.BaseStylesMap("Row Header").StyleInfo.BackColor
            .TextColor = SfGridRowHeaderStyle.TextColor
        End With
        MainForm.SfGrid.ChangeCells(GridRangeInfo.Cells(1, 0, 64, 0), style)
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, 0, 64, 0))

        SfGrid_EditSelectionStart = 0
        SfGrid_EditSelectionEnd = 0
        SfGrid_RangeIsActive = False

    End Sub

    Public Sub Copy_Setting_To_Range(parameter As String, sourcechannel As Short,
                                     startchannel As Short, endchannel As Short)

        ' Copy the setting of channel 'sourcechannel' to channel range startchannel to endchannel
        '
        ' If no range is defined, then exit the call
        '
        If Not SfGrid_RangeIsActive Then Exit Sub
        '
        ' If range is set to a single channel only, then exit the call
        '
        If startchannel = endchannel Then Exit Sub
        '
        ' Otherwise copy the setting into all channels of the selcted range, 
        ' but skip the one that matches the 'sourcechannel' setting.
        ' As this is the source of the copy operation, it is not affected.
        '

        ' If startchannel is greater than endchannel, the loop does not run. A sourcechannel
        ' outside the range is never skipped, so every channel in the range is written.
        For channel As Short = startchannel To endchannel
            If channel = sourcechannel Then Continue For
            '
            ' If a matching parameter is found, copy it to all other channels of the selected channel range
            '
            Select Case parameter
                ' copy this parameter to the members of the range selection
                '
                Case "Restart"
                    ' Values come from Preset_TempBuffer of the source channel, so the buffer must
                    ' already hold the source's new value. Each case updates the audio engine
                    ' first, then the grid cell, and for some settings the T3 interface.
                    Audio.SetRestart(channel, Preset_TempBuffer.Restart(sourcechannel))
                    Set_Restart(channel, Preset_TempBuffer.Restart(sourcechannel))
                    T3_Interface.T3_Set_Restart(channel, Preset_TempBuffer.Restart(sourcechannel))

                Case "Loop"
                    Audio.SetLoop(channel, Preset_TempBuffer.Looped(sourcechannel))
                    Set_Loop(channel, Preset_TempBuffer.Looped(sourcechannel))
                    T3_Interface.T3_Set_Loop(channel, Preset_TempBuffer.Looped(sourcechannel))

                Case "Pause"
                    Audio.SetPause(channel, Preset_TempBuffer.Pause(sourcechannel))
                    Set_Pause(channel, Preset_TempBuffer.Pause(sourcechannel))
                    T3_Interface.T3_Set_Pause(channel, Preset_TempBuffer.Pause(sourcechannel))

                Case "Hold"
                    Audio.SetHold(channel, Preset_TempBuffer.Hold(sourcechannel))
                    Set_Hold(channel, Preset_TempBuffer.Hold(sourcechannel))
                    T3_Interface.T3_Set_Hold(channel, Preset_TempBuffer.Hold(sourcechannel))

                Case "Jump"
                    Audio.SetJump(channel, Preset_TempBuffer.Jump(sourcechannel))
                    Set_Jump(channel, Preset_TempBuffer.Jump(sourcechannel))
                    T3_Interface.T3_Set_Jump(channel, Preset_TempBuffer.Jump(sourcechannel))

                Case "Auto"
                    Audio.SetAuto(channel, Preset_TempBuffer.Auto(sourcechannel))
                    Set_Auto(channel, Preset_TempBuffer.Auto(sourcechannel))
                    T3_Interface.T3_Set_Autostart(channel, Preset_TempBuffer.Auto(sourcechannel))

                Case "Fades"
                    Audio.SetFades(channel, Preset_TempBuffer.FadesEnabled(sourcechannel))
                    Set_Fades(channel, Preset_TempBuffer.FadesEnabled(sourcechannel))

                Case "Range"
                    Audio.SetRange(channel, Preset_TempBuffer.RangeEnabled(sourcechannel))
                    Set_Range(channel, Preset_TempBuffer.RangeEnabled(sourcechannel))

                Case "Info"
                    ' Info only exists in the buffer and the grid, so no audio call is made.
                    Preset_TempBuffer.Info(channel) = Preset_TempBuffer.Info(sourcechannel)
                    Set_Info(channel, Preset_TempBuffer.Info(sourcechannel))

                Case "Output"
                    ' The audio engine receives the stored device name. The grid shows it through
                    ' ConvertDeviceNameToDisplayName.
                    Audio.ChangeOutputDevice(channel, Preset_TempBuffer.SoundDeviceName(sourcechannel), False)
                    Set_Output(channel, Preset_TempBuffer.SoundDeviceName(sourcechannel))

                Case "Surround"
                    ' Surround is copied only under WDM or WASAPI, and only to channels with more
                    ' than two speakers. All other channels are skipped without notice.
                    If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                        If ADJS_Get_Surround_Speakers_Count(channel) > 2 Then
                            ADJS_Set_Surround_Configuration(channel)
                            Audio.SetSurroundSpeaker(channel, Preset_TempBuffer.SurroundSpeaker(sourcechannel))
                            Set_SurroundSpeaker(channel, Preset_TempBuffer.SurroundSpeaker(sourcechannel))
                            ' The sound is reloaded after the speaker change, and playback
                            ' continues.
                            Audio.ReloadSoundAndContinuePlayback(channel)
                        End If
                    End If

                Case "Fade In"
                    Audio.SetFadeIn(channel, Preset_TempBuffer.FadeIn(sourcechannel))
                    Set_FadeIn(channel, Preset_TempBuffer.FadeIn(sourcechannel))

                Case "Fade Out"
                    Audio.SetFadeOut(channel, Preset_TempBuffer.FadeOut(sourcechannel))
                    Set_FadeOut(channel, Preset_TempBuffer.FadeOut(sourcechannel))

                Case "Fade In Curve"
                    Audio.SetFadeInCurve(channel, Preset_TempBuffer.FadeInCurve(sourcechannel))
                    Set_FadeInCurve(channel, Preset_TempBuffer.FadeInCurve(sourcechannel))

                Case "Fade Out Curve"
                    Audio.SetFadeOutCurve(channel, Preset_TempBuffer.FadeOutCurve(sourcechannel))
                    Set_FadeOutCurve(channel, Preset_TempBuffer.FadeOutCurve(sourcechannel))

                Case "MIDI In"
                    Audio.SetMidiInNote(channel, Preset_TempBuffer.MidiInNote(sourcechannel))
                    Set_MidiInNote(channel, Preset_TempBuffer.MidiInNote(sourcechannel))

                Case "MIDI Out"
                    Audio.SetMidiOutNote(channel, Preset_TempBuffer.MidiOutNote(sourcechannel))
                    Set_MidiOutNote(channel, Preset_TempBuffer.MidiOutNote(sourcechannel))

                Case "MIDI In Channel"
                    Audio.SetMidiInChannel(channel, Preset_TempBuffer.MidiInChannel(sourcechannel))
                    Set_MidiInChannel(channel, Preset_TempBuffer.MidiInChannel(sourcechannel))

                Case "MIDI Out Channel"
                    Audio.SetMidiOutChannel(channel, Preset_TempBuffer.MidiOutChannel(sourcechannel))
                    Set_MidiOutChannel(channel, Preset_TempBuffer.MidiOutChannel(sourcechannel))

                Case "MIDI"
                    Audio.SetMidi(channel, Preset_TempBuffer.MidiEnabled(sourcechannel))
                    Set_Midi(channel, Preset_TempBuffer.MidiEnabled(sourcechannel))

                Case "Play Group"
                    Audio.SetPlayGroup(channel, Preset_TempBuffer.PlayGroup(sourcechannel), True)
                    Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(sourcechannel))
                    T3_Interface.T3_Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(sourcechannel))

                Case "Stop Group"
                    Audio.SetStopGroup(channel, Preset_TempBuffer.StopGroup(sourcechannel), True)
                    Set_StopGroup(channel, Preset_TempBuffer.StopGroup(sourcechannel))
                    T3_Interface.T3_Set_StopGroup(channel, Preset_TempBuffer.StopGroup(sourcechannel))

                Case "Volume"
                    Audio.SetVolume(channel, Preset_TempBuffer.Volume(sourcechannel))
                    Set_Volume(channel, Preset_TempBuffer.Volume(sourcechannel))

                Case "Pan"
                    Audio.SetPan(channel, Preset_TempBuffer.Pan(sourcechannel))
                    Set_Pan(channel, Preset_TempBuffer.Pan(sourcechannel))

                Case "Varispeed"
                    Audio.SetVarispeed(channel, Preset_TempBuffer.Varispeed(sourcechannel))
                    Set_VariSpeed(channel, Preset_TempBuffer.Varispeed(sourcechannel))

                Case "MTC Start"
                    Audio.SetMTCStartTime(channel, Preset_TempBuffer.MTCStartTime(sourcechannel))
                    Set_MTCStartTime(channel, Preset_TempBuffer.MTCStartTime(sourcechannel))

                Case "MTC Stop"
                    Audio.SetMTCStopTime(channel, Preset_TempBuffer.MTCStopTime(sourcechannel))
                    Set_MTCStopTime(channel, Preset_TempBuffer.MTCStopTime(sourcechannel))

                Case "MTC"
                    Audio.SetMTC(channel, Preset_TempBuffer.MTCEnabled(sourcechannel))
                    Set_MTC(channel, Preset_TempBuffer.MTCEnabled(sourcechannel))

                Case "GPIO"
                    Audio.SetGPIO(channel, Preset_TempBuffer.GPIOEnabled(sourcechannel))
                    Set_GPIO(channel, Preset_TempBuffer.GPIOEnabled(sourcechannel))

            End Select

        Next

    End Sub

    Public Sub Reset_ChannelGrid(silent As Boolean)

        ' Redrawing is only suspended in silent mode. Otherwise every reset cell repaints as it is
        ' written.
        If silent Then MainForm.SfGrid.BeginUpdate()
        For i As Short = 1 To 64
            Reset_Single_Channel(i)
        Next
        If silent Then MainForm.SfGrid.EndUpdate()

    End Sub

    Public Sub Reset_Single_Channel(channel As Short)

        '      -----------------------------------------------------------------------------------------------------------SOUND MANAGEMENT GRID [BOX_2]
        ' 1.   - | Ch |Key |Preview-B | Cue-B | Sound | Soundlist | File-B |
        ' 2.   -  | 01 | F1 | Preview | Cue | lmfao.mp3 | Teatro Demo.mp3; lmfao.mp3 |  ...  | 
        '
        Set_Info(channel, "")
        Set_Soundname(channel, "")

        '      --------------------------------------------------------------------------------------------- TIMER SETTING GRID [BOX_3, 4, 5] 
        ' 1.   - | Ch |Key | Time | ContDwn | Length | > (P) | ?> (™) | >| | [] | > | << | >> | |< | >| 
        ' 2.   -  | 01 | F1 | 00:00:01.0 | 00:05:00 | 00:02:48.0 | þ | o | o | o | o | ...... | ... | ... |
        '
        Set_Time(channel, "00:00:00")
        Set_Countdown(channel, "00:00:00")
        Set_Length(channel, "00:00:00")
        Set_Progressbar(channel, 0)

        Set_Volume(channel, 0)
        Set_Pan(channel, 0)
        Set_VariSpeed(channel, 0)

        Set_Restart(channel, False)
        Set_Loop(channel, False)
        Set_Pause(channel, False)
        Set_Hold(channel, False)
        Set_Jump(channel, False)
        Set_Auto(channel, False)

        '      -------------------------------------------------------------------------------------- LOOP RANGE SETTING GRID [BOX_3, 4, 5]
        ' 1.   - | Ch |Key | RANGE START | RANGE END | Range Preview | Range |
        ' 2.   -  | 09 | F9 | +00:00:00.0 | 00:03:44.8 | .......... | þ |   
        '
        Set_RangeStart(channel, "00:00:00")
        Set_RangeEnd(channel, "00:00:00")
        Set_Range(channel, False)

        '      -------------------------------------------------------------------------------------- FADE SETTING GRID [BOX_7]
        ' 1.   - | Ch |Key | Fade In | Fade In Curve | Fade Out | Fade Out Curve | Fades |
        ' 2.   -  | 09 | F9 | -00:00:04.8 | Lin. | -00:00:04.8 | Lin. | þ |
        '
        Set_FadeIn(channel, "-")
        Set_FadeOut(channel, "-")
        Set_FadeInCurve(channel, "Linear")
        Set_FadeOutCurve(channel, "Linear")
        ' A position of 0 sets the neutral cue indicator.
        Set_CueIn(channel, 0)

        '      --------------------------------------------------------------------------------------- GLOBAL SETTING GRID [BOX_6]
        ' 1.   - | Ch |Key | Play Group | Stop Group |
        ' 2.   -  | 09 | F9 | A1, A2, B2.1 | -, -, - |
        '
        Set_PlayGroup(channel, "-")
        Set_StopGroup(channel, "-")

        '      ------------------------------------------------------------------------------------------------------ MIDI GRID [BOX_9]
        ' 1.   - | Ch |Key | MIDI In | MCh | MIDI Out | MCh | MIDI |
        ' 2.   -  | 01 | F1 | Play Cue-B-z | 01 | Play Cue-B-z | 01 | þ |
        '
        Set_MidiInNote(channel, 255)
        Set_MidiOutNote(channel, 255)
        Set_MidiInChannel(channel, 1)
        Set_MidiOutChannel(channel, 1)

        '      ----------------------------------------------------------------------------------------------------- GPIO and MTC GRID [BOX_10]
        ' 1.   - | Ch |Key | GPIO In | GPIO Out | GPIO | MTC-start | MTC-stop | MTC |
        ' 2.   -  | 01 | F1 | 0 | þoooooooo | þ | 00:01:07.0 | o | o | o |
        '
        Set_GPIOIn(channel, "-")
        Set_GPIOOut(channel, "-")

        '      ------------------------------------------------------------------------------------------------------- AUDIO OUTPUT GRID [BOX_8]
        ' 1.   - | Ch |Key | Output | Surround | Volume | Pan | Vari |
        ' 2.   -  | 01 | F1 | TASCAM US-16x08 | L/R+|-0.0db | L/R+|-0.0db | 0.0% |
        '
        Set_SurroundSpeaker(channel, 0)

        ' ASIO and WDM reset the stored device to the first display name. For any other engine,
        ' the buffer keeps its current device, and Set_Output shows that device.
        If ADJS_AudioEngine = "ASIO" Then
            Preset_TempBuffer.SoundDeviceName(channel) = ZENNENO_SoundDeviceDisplayName(0)
        ElseIf ADJS_AudioEngine = "WDM" Then
            Preset_TempBuffer.SoundDeviceName(channel) = ROSWDM_SoundDeviceDisplayName(0)
        End If

        Set_Output(channel, Preset_TempBuffer.SoundDeviceName(channel))

    End Sub

    Public Sub Reset_Indicators(channel As Short)

        '
        ' Erase the audio level meters and the grid progress/countdown
        '
        If channel > 0 Then

            Reset_Level_Bars(channel)
            Set_Progressbar(channel, 0)
            Set_Countdown(channel, "00:00:00")

        End If

    End Sub

    Public Sub Reset_Level_Bars(channel As Short)

        If channel = 0 Then Exit Sub

        ADJS_VU_LeftChannel(channel) = 0 ' globally update peak meter
        ADJS_VU_RightChannel(channel) = 0 ' globally update peak meter

        ' Erase the display back to zero
        '
        MainForm.SfGrid(channel, SfG_Level).CellValue = ""

    End Sub

    Public Sub Set_Fixed_Colums(fixed_limit As Integer)

        ' This sub fixes the number of visible columns to the left side of the grid
        ' according to the parameter fixed_limit which is assigned by the worker routine
        ' Main->Set_Fixed_Columns()
        '
        Dim visible_counter As Integer = 0
        Dim hidden_counter As Integer = 0

        ' The limit is stored before the zero check, so a request for 0 is still remembered.
        SfGrid_FixedColumns = fixed_limit

        ' Zero unfreezes all columns and skips the BeginUpdate/EndUpdate pair.
        If fixed_limit = 0 Then
            MainForm.SfGrid.Cols.FrozenCount = 0
            Exit Sub
        End If

        MainForm.SfGrid.BeginUpdate()

        For Col As Integer = 1 To MainForm.SfGrid.ColCount - 1

            ' First index toggles if the counter is a hidden column.
            ' If a hidden column is found it will increase the number of
            ' the FrozenCount property (in the Syncfusion column properties)
            '
            ' This is necessary to fix the correct number of <visible> columns
            '
            If MainForm.SfGrid.Cols.Hidden(Col) = True Then hidden_counter += 1

            ' Second index toggles if the counter is a <visible> column and which
            ' will increase the number of the FrozenCount property in the Syncfusion
            ' column properties
            '
            If MainForm.SfGrid.Cols.Hidden(Col) = False Then
                visible_counter += 1
                ' FrozenCount counts hidden columns as well as visible ones, so freezing N visible
                ' columns also has to cover every hidden column before them. Example with
                ' fixed_limit 3, where column 1 is visible, 2 hidden, and 3 and 4 visible: the
                ' count becomes 1, then 3, then 4, and the loop stops with three visible columns
                ' frozen.
                MainForm.SfGrid.Cols.FrozenCount = hidden_counter + visible_counter
            End If

            ' Stop at the column that reaches the requested number of visible columns. If fewer
            ' visible columns exist, the loop runs to the end and FrozenCount covers up to the
            ' last visible column. Hidden columns after that column are not counted.
            If visible_counter = fixed_limit Then Exit For

        Next

        MainForm.SfGrid.EndUpdate()

    End Sub


    Public Sub Increase_Grid_Height()

        ' Show at maximum factor 6 grid line height
        '
        If MainForm.SfGrid.RowHeights(1) >= 200 Then Exit Sub

        ' trigger the Form's trackbar control to increase the rowheight value
        '
        With MainForm.SfTrackBar_GridRowHeight
            ' Changing the trackbar value lets its own handler apply the new row height.
            .Value += 4
        End With

    End Sub

    Public Sub Decrease_Grid_Height()

        ' Show at minimum the default grid line height
        '
        If MainForm.SfGrid.RowHeights(1) <= 24 Then Exit Sub
        '
        ' trigger the Form's trackbar control to decrease the rowheight value
        '
        With MainForm.SfTrackBar_GridRowHeight
            .Value -= 4
        End With

    End Sub

    Public Sub Switch_Scrolling(status As Boolean)

        ' Set the status of: true = smooth pixel scrolling, false = one row/once scrolling
        '
        MainForm.SfGrid.VScrollPixel = status
        MainForm.SfGrid.HScrollPixel = status

    End Sub

    Public Sub Scroll_Grid_Through()

        ' Scroll grid from the bottom to top (clear view)
        '
        For i As Integer = 64 To 1 Step -8
            MainForm.SfGrid.ScrollCellInView(i, 1, CType(1, GridScrollCurrentCellReason))
            System.Windows.Forms.Application.DoEvents()
        Next
        ' The loop ends at row 8, so the grid is scrolled to row 1 explicitly.
        MainForm.SfGrid.ScrollCellInView(1, 1, CType(1, GridScrollCurrentCellReason))

    End Sub

    Public Sub AddPlusCharacterToChannelnumber(toallchannels As Boolean, channelnumber As Short)

        ' Add the "+" (plus) character to the channel number in the grid 
        ' in case any of the channel's cuelists are active (offline).
        ' If channel is online again the "+" character ist removed.
        '
        Dim extended As Boolean = False


        ' With the preference off, nothing is written, and any "+" already shown stays until the
        ' preference is enabled again.
        If Not Preferences.chkAddPlusCharacterToChannelnumber.Checked Then Exit Sub
        '
        ' Have a look for active channel cuelists of the given channel if [toallchannels] is false,
        ' otherwise look at all channels.
        '
        If toallchannels = False Then
            '
            ' Extends only if an active channelcuelist is found.
            '
            For i As Integer = 1 To 20
                ' Checks cuelist slots 1 to 20. The flag only ever goes from False to True, so a
                ' single active slot is enough.
                If Preset_TempBuffer.ChannelCueList_Active(channelnumber, i) Then
                    extended = True
                End If
            Next
            ' 
            ' Add or remove + sign after channelnumber
            '
            If extended Then
                MainForm.SfGrid(channelnumber, 0).Text = channelnumber.ToString & "+"
            Else
                MainForm.SfGrid(channelnumber, 0).Text = channelnumber.ToString
            End If
        Else
            '
            ' This checks all channels and extends each one that has an active channelcuelist.
            '
            For i1 As Short = 1 To 64
                ' Reset for every channel. Without it, the first channel with an active cuelist
                ' would mark every channel after it with "+".
                extended = False

                For i2 As Integer = 1 To 20
                    If Preset_TempBuffer.ChannelCueList_Active(i1, i2) Then
                        extended = True
                    End If
                Next

                If extended Then
                    MainForm.SfGrid(i1, 0).Text = i1.ToString & "+"
                Else
                    MainForm.SfGrid(i1, 0).Text = i1.ToString
                End If

            Next
        End If

    End Sub

#End Region

#Region "Soundlist array functions"

    Public Sub SfGrid_Fill_ChannelGrid_Soundlist(channel As Short)

        ' Used to cumulate/fetch a soundlist source for grid edit
        '
        SfGridSoundlistCollection.Clear()

        ' Any error ends the routine silently. The collection may then hold only the entries added
        ' before the failure.
        On Error GoTo L0

        ' An empty first path means no file list. In that case the collection stays cleared, and
        ' the cell's choice list is not reassigned.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then
            Dim n As Integer = Preset_TempBuffer.ChannelFileListCount(channel) - 1
            For i As Integer = 0 To n
                If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) Then
                    ' DisplayFullPath decides between the full path and the file name only. The
                    ' hosted soundlist below always uses file names.
                    If DisplayFullPath Then
                        SfGridSoundlistCollection.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))
                    Else
                        SfGridSoundlistCollection.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))
                    End If
                Else
                    ' Offline entries containing ">" are listed verbatim, without the " (?)"
                    ' marker. Every other offline file gets the marker, which Set_Soundname turns
                    ' red.
                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") Then
                        SfGridSoundlistCollection.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))
                    Else
                        If DisplayFullPath Then
                            SfGridSoundlistCollection.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i) & " (?)")
                        Else
                            SfGridSoundlistCollection.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")
                        End If
                    End If
                End If
            Next

            ' The choice list is attached to the Sound cell style, so the drop-down offers exactly
            ' the entries collected above.
            SfGridSoundlistStyle = MainForm.SfGrid.Model(channel, SfG_Sound)
            SfGridSoundlistStyle.ChoiceList = SfGridSoundlistCollection

        End If
L0:
    End Sub

    Public Sub Fill_Hosted_Soundlist(channel As Short)

        ' This entry is the one end check that keeps the SfGridSoundlistArray(channel).Items and
        ' the channel's Preset_TempBuffer file list in reliable sync.
        '
        ' Load the .Items of the channel.soundlist array collection with the playlist of the channel's Preset_TempBuffer file list.
        ' If the different entry modes in the sound management grid are not producing a synchronous result on either the
        ' Preset_TempBuffer file list or the soundlist's .Items collection,
        ' then any drop down operation of the soundlist [Sound] grid cell will eventually produce false results.
        '
        On Error GoTo L0

        ' Clearing first means every call rebuilds the whole list from the buffer. Entries added
        ' only to the hosted list, and not to the buffer, are lost here.
        SfGrid_SoundlistArray(channel).Items.Clear()

        If Preset_TempBuffer.ChannelFileList_FilePath(channel, 0) <> "" Then
            Dim n As Integer = Preset_TempBuffer.ChannelFileListCount(channel) - 1
            For i As Integer = 0 To n
                If Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, i) Then
                    SfGrid_SoundlistArray(channel).Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False))
                Else
                    If Preset_TempBuffer.ChannelFileList_FilePath(channel, i).Contains(">") Then
                        SfGrid_SoundlistArray(channel).Items.Add(Preset_TempBuffer.ChannelFileList_FilePath(channel, i))
                    Else
                        SfGrid_SoundlistArray(channel).Items.Add(ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, i), False) & " (?)")
                    End If
                End If
            Next
        End If
' The error target still refreshes the cell, so a partly rebuilt list is shown as it stands.
L0:
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(channel, SfG_Soundlist, channel, SfG_Soundlist))

    End Sub

    Public Sub Add_Entry_To_Hosted_Soundlist(channel As Short, filename As String)

        ' add the file to the channel's associated soundlist
        '
        SfGrid_SoundlistArray(channel).Items.Add(filename)
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(channel, SfG_Soundlist, channel, SfG_Soundlist))

    End Sub

    Public Sub Add_Entry_To_All_Hosted_Soundlists(filename As String)

        ' add the file entry to all channels' associated soundlists
        '
        For channel As Integer = 1 To 64
            ' The entry is appended with no duplicate check, and the buffer's file lists are not
            ' touched. The caller must add the file there as well, or Fill_Hosted_Soundlist drops
            ' it on the next rebuild.
            SfGrid_SoundlistArray(channel).Items.Add(filename)
            MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(channel, SfG_Soundlist, channel, SfG_Soundlist))
        Next

    End Sub

    Public Sub Select_Hosted_Soundlist_Entry(channel As Short, index As Integer)

        On Error GoTo L0

        ' Synch the sourcelist edit dialog
        '
        ' If the clicked line is raised to top the listbox uses a different index
        ' and is not the same as the linenumber in the list
        '
        If index < SfGrid_SoundlistArray(channel).Items.Count And
            SfGrid_SoundlistArray(channel).Items.Count > 0 Then
            SfGrid_SoundlistArray(channel).SelectedIndex = index
            ' Index 0 is already at the top, so TopIndex is only moved for later entries.
            If index > 0 Then
                SfGrid_SoundlistArray(channel).TopIndex = index ' set addressed entry to the top of the list
            End If
        End If
L0:
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(channel, SfG_Soundlist, channel, SfG_Soundlist))

    End Sub

    Public Sub Focus_All_Soundlist_Entries()

        ' bring the topindex to the top so that the top of the list is always displayed
        '
        MainForm.SfGrid.BeginUpdate()
        For channel As Short = 1 To 64
            ' Only lists with an item selected are scrolled, which brings that item to the top.
            ' Lists without a selection keep their scroll position.
            If SfGrid_SoundlistArray(channel).Items.Count > 0 And
                SfGrid_SoundlistArray(channel).SelectedIndex >= 0 Then
                SfGrid_SoundlistArray(channel).TopIndex = SfGrid_SoundlistArray(channel).SelectedIndex ' set addressed entry to the top of the list
            End If
        Next
        MainForm.SfGrid.EndUpdate()
        ' One refresh of the whole Soundlist column after EndUpdate, instead of one per channel.
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(1, SfG_Soundlist, 64, SfG_Soundlist))

    End Sub

    Public Sub Set_Soundname_In_Hosted_Soundlist(channel As Short, soundname As String,
                                                 index As Integer)

        ' Synch the sourcelist edit dialog
        '
        On Error GoTo L0

        ' Selects the entry first, then overwrites its text. The entry keeps its position and only
        ' its text changes.
        If SfGrid_SoundlistArray(channel).Items.Count > 0 And
            index <= SfGrid_SoundlistArray(channel).Items.Count - 1 Then
            SfGrid_SoundlistArray(channel).SelectedIndex = index
            SfGrid_SoundlistArray(channel).Items(SfGrid_SoundlistArray(channel).SelectedIndex) = soundname
        End If
L0:
        MainForm.SfGrid.RefreshRange(GridRangeInfo.Cells(channel, SfG_Soundlist, channel, SfG_Soundlist))

    End Sub

#End Region

End Module
