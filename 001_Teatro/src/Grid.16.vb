' Keeps the Columns menu in step with the channel grid, and saves the grid's layout to a file the
' user picks. The menu sync reads each named column's Visible flag from ChannelGrid and copies it
' into the matching MainForm check item. Saving runs a save dialog that opens in
' ChannelLayoutDirectory. Once the user confirms and the old target is deleted, it writes through
' Save_ChannelGridView and stores the chosen folder and file in shared state, so the next dialog
' opens in that folder.
Partial Module Grid

    Public Sub SetMenuChecksBasedOnColumns()
        ' If any lookup or assignment raises an error, that statement is skipped and the rest
        ' still run, so one bad column key leaves only its own menu item unchanged.
        On Error Resume Next
        'display the columns menu with visibility
        MainForm.mnuColumnsKey.Checked = ChannelGrid.Cols("Key").Visible
        MainForm.mnuColumnsInfo.Checked = ChannelGrid.Cols("Info").Visible
        MainForm.mnuColumnsProgress.Checked = ChannelGrid.Cols("Progress").Visible
        MainForm.mnuColumnsLevel.Checked = ChannelGrid.Cols("Level").Visible
        MainForm.mnuColumns_Play.Checked = ChannelGrid.Cols("_Play").Visible
        ' "_Pause" and the later "Pause" are different column keys with different menu items, so
        ' keys must match the grid's column names exactly, underscore included.
        MainForm.mnuColumns_Pause.Checked = ChannelGrid.Cols("_Pause").Visible
        MainForm.mnuColumns_Stop.Checked = ChannelGrid.Cols("_Stop").Visible
        MainForm.mnuColumns_Rewind.Checked = ChannelGrid.Cols("_Rewind").Visible
        MainForm.mnuColumns_Forward.Checked = ChannelGrid.Cols("_Forward").Visible
        MainForm.mnuColumns_Previous.Checked = ChannelGrid.Cols("_Previous").Visible
        MainForm.mnuColumns_Next.Checked = ChannelGrid.Cols("_Next").Visible
        MainForm.mnuColumnsPreview.Checked = ChannelGrid.Cols("Preview").Visible
        MainForm.mnuColumnsCue.Checked = ChannelGrid.Cols("Cue").Visible
        MainForm.mnuColumnsSound.Checked = ChannelGrid.Cols("Sound").Visible
        MainForm.mnuColumnsSoundlist.Checked = ChannelGrid.Cols("Soundlist").Visible
        MainForm.mnuColumnsFile.Checked = ChannelGrid.Cols("File").Visible
        MainForm.mnuColumnsTime.Checked = ChannelGrid.Cols("Time").Visible
        MainForm.mnuColumnsCountdown.Checked = ChannelGrid.Cols("Countdown").Visible
        MainForm.mnuColumnsLength.Checked = ChannelGrid.Cols("Length").Visible
        MainForm.mnuColumnsRestart.Checked = ChannelGrid.Cols("Restart").Visible
        MainForm.mnuColumnsLoop.Checked = ChannelGrid.Cols("Loop").Visible
        MainForm.mnuColumnsPause.Checked = ChannelGrid.Cols("Pause").Visible
        MainForm.mnuColumnsHold.Checked = ChannelGrid.Cols("Hold").Visible
        MainForm.mnuColumnsJump.Checked = ChannelGrid.Cols("Jump").Visible
        MainForm.mnuColumnsAuto.Checked = ChannelGrid.Cols("Auto").Visible
        MainForm.mnuColumnsRangeStart.Checked = ChannelGrid.Cols("Range Start").Visible
        MainForm.mnuColumnsRangeEnd.Checked = ChannelGrid.Cols("Range End").Visible
        ' "Range", "Fades", "Midi", "GPIO" and "MTC" are columns in their own right with their own
        ' visibility. Nothing here derives their check state from the related detail columns.
        MainForm.mnuColumnsRange.Checked = ChannelGrid.Cols("Range").Visible
        MainForm.mnuColumnsFadeIn.Checked = ChannelGrid.Cols("Fade In").Visible
        MainForm.mnuColumnsFadeOut.Checked = ChannelGrid.Cols("Fade Out").Visible
        MainForm.mnuColumnsFadeInCurve.Checked = ChannelGrid.Cols("Fade In Curve").Visible
        MainForm.mnuColumnsFadeOutCurve.Checked = ChannelGrid.Cols("Fade Out Curve").Visible
        MainForm.mnuColumnsFades.Checked = ChannelGrid.Cols("Fades").Visible
        MainForm.mnuColumnsOutput.Checked = ChannelGrid.Cols("Output").Visible
        MainForm.mnuColumnsSurround.Checked = ChannelGrid.Cols("Surround").Visible
        MainForm.mnuColumnsVolume.Checked = ChannelGrid.Cols("Volume").Visible
        MainForm.mnuColumnsPan.Checked = ChannelGrid.Cols("Pan").Visible
        MainForm.mnuColumnsVarispeed.Checked = ChannelGrid.Cols("Varispeed").Visible
        MainForm.mnuColumnsPlayGroup.Checked = ChannelGrid.Cols("Play Group").Visible
        MainForm.mnuColumnsStopGroup.Checked = ChannelGrid.Cols("Stop Group").Visible
        MainForm.mnuColumnsMidiIn.Checked = ChannelGrid.Cols("Midi In").Visible
        MainForm.mnuColumnsMidiInChannel.Checked = ChannelGrid.Cols("Midi In Channel").Visible
        MainForm.mnuColumnsMidiOut.Checked = ChannelGrid.Cols("Midi Out").Visible
        MainForm.mnuColumnsMidiOutChannel.Checked = ChannelGrid.Cols("Midi Out Channel").Visible
        MainForm.mnuColumnsMidi.Checked = ChannelGrid.Cols("Midi").Visible
        MainForm.mnuColumnsGPIOIn.Checked = ChannelGrid.Cols("GPIO In").Visible
        MainForm.mnuColumnsGPIOOut.Checked = ChannelGrid.Cols("GPIO Out").Visible
        MainForm.mnuColumnsGPIO.Checked = ChannelGrid.Cols("GPIO").Visible
        MainForm.mnuColumnsMTCStart.Checked = ChannelGrid.Cols("MTC Start").Visible
        MainForm.mnuColumnsMTCStop.Checked = ChannelGrid.Cols("MTC Stop").Visible
        MainForm.mnuColumnsMTC.Checked = ChannelGrid.Cols("MTC").Visible

    End Sub

    Public Sub Save_ChannelLayout_Dialog()

        ' Stays empty unless the user confirms the dialog, and is only used inside that branch.
        Dim filename As String = ""

        'initial directory 
        MainForm.SaveFileDialog1.InitialDirectory = ChannelLayoutDirectory

        'initial filename, display specified file if given
        MainForm.SaveFileDialog1.FileName = ""

        'behavior
        MainForm.SaveFileDialog1.CheckPathExists = True
        MainForm.SaveFileDialog1.ValidateNames = True
        ' With the overwrite prompt on, the user has already agreed to replace an existing file
        ' before DeleteFile runs below.
        MainForm.SaveFileDialog1.OverwritePrompt = True

        'extension logic
        MainForm.SaveFileDialog1.AddExtension = True
        ' With AddExtension on, a name typed without an extension, such as "stage", is saved as
        ' "stage.tvw".
        MainForm.SaveFileDialog1.DefaultExt = "tvw" 'specify default extension

        'filters
        If UILanguage = "english" Then
            MainForm.SaveFileDialog1.Title = "Save Channel Layout File..."
            MainForm.SaveFileDialog1.Filter = "Channel Layout Files (*.tvw)|*.tvw|All files (*.*)|*.*"
        Else
            ' Any UILanguage value other than "english" gets the German title and filter text.
            MainForm.SaveFileDialog1.Title = "Kanal Ansicht Datei speichern..."
            MainForm.SaveFileDialog1.Filter = "Kanal Layout Dateien (*.tvw)|*.tvw|Alle Dateien (*.*)|*.*"
        End If
        ' FilterIndex counts from 1, so this selects the "*.tvw" filter rather than "All files".
        MainForm.SaveFileDialog1.FilterIndex = 1 'first filter selected

        'show the dialog
        If MainForm.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            filename = MainForm.SaveFileDialog1.FileName
            ' Nothing is written, and neither the directory nor LoadedLayoutFile changes, unless
            ' DeleteFile returns True.
            If DeleteFile(filename, False) Then
                Save_ChannelGridView(filename)

                'set the channel layout path
                ChannelLayoutDirectory = ExtractPathname(filename)
                ' Records the full path of the layout just written, extension included.
                LoadedLayoutFile = filename
            End If
        End If

    End Sub

    Public Sub Save_ChannelGridView(ByVal filename As String)
        ' Every save made through this method is written by Save_ChannelGridView_Format_4_7, so
        ' callers only pass the target filename.
        Save_ChannelGridView_Format_4_7(filename)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_0(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_1(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_2(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_3(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_4(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_5(ByVal filename As String)
    End Sub

    Public Sub Save_ChannelGridView_Format_4_6(ByVal filename As String)
    End Sub

End Module
