' Configures the channel grid's row heights and button fonts, fills its MIDI note drop-downs, and
' exports or prints the grid as a tracksheet. Set_GridHeight resizes rows 1 to 64 and rebuilds the
' shared button styles for the new height. It then calls SetColumnButtonFontStyle to reapply those
' styles to each button column, all between BeginUpdate and EndUpdate. The two MIDI routines build
' pipe-separated combo lists and reset every row to "-". SaveTracksheet can swap in a tracksheet
' layout around the Excel export, restore the user's layout from a temporary file, and then launch
' an external Excel program; PrintTracksheet prepares a landscape page and hands off to the grid's
' print dialogs.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing

Partial Module Grid

#Region "Global Variables"

#End Region

#Region "Grid Height load options and key commands"

    ''' <summary>
    ''' Heights map to fonts in four bands: below 24 gives size 10 top-aligned, 24 to 27 gives size
    ''' 12 top-aligned, 28 to 32 gives size 12 centred, and above 32 grows the font with the height.
    ''' </summary>
    Sub Set_GridHeight(ByVal height As Integer) 'this is a super section that adjusts the height and font of the buttons depending on the grid height

        ' Paired with the EndUpdate at the end of this sub, so the row resizing and all style
        ' changes are painted once.
        ChannelGrid.BeginUpdate() 'reduces unneccessary repaints of the grid to increase performance
        'first adjust the height of each line
        For t As Integer = 1 To 64
            ' Only rows 1 to 64 are resized, leaving row 0, so the grid needs at least 65 rows or
            ' this indexing fails.
            ChannelGrid.Rows(t).Height = height
        Next t

        ' Every height matches one case, so the fonts and alignment always follow the new row
        ' height.
        Select Case height 'now adjust the fonts accordingly
            ' Small rows use a fixed 10 point font anchored to the top of the cell so the symbol
            ' is not clipped.
            Case Is < 24
                ButtonUpStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                ButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonDownStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                ButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonGreenStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                ButtonGreenStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonOrangeStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                ButtonOrangeStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonRedStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                ButtonRedStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                FileButtonUpStyle.Font = New Font("Wingdings", 10, FontStyle.Regular)
                FileButtonDownStyle.Font = New Font("Wingdings", 10, FontStyle.Regular)
                PreviewButtonUpStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                PreviewButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                PreviewButtonDownStyle.Font = New Font("Webdings", 10, FontStyle.Regular)
                PreviewButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
            Case 24 To 27
                ButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonGreenStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonGreenStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonOrangeStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonOrangeStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                ButtonRedStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonRedStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                FileButtonUpStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
                FileButtonDownStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
                PreviewButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                PreviewButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                PreviewButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                PreviewButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
            ' Same 12 point size as the band above, but centred vertically once the row is tall
            ' enough.
            Case 28 To 32
                ButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonGreenStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonGreenStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonOrangeStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonOrangeStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonRedStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                ButtonRedStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                FileButtonUpStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
                FileButtonDownStyle.Font = New Font("Wingdings", 12, FontStyle.Regular)
                PreviewButtonUpStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                PreviewButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                PreviewButtonDownStyle.Font = New Font("Webdings", 12, FontStyle.Regular)
                PreviewButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Fonts scale with the row, for example height 40 gives 12 + 40 * 0.1 = 16 points for
            ' the transport and colour buttons.
            Case Is > 32
                ButtonUpStyle.Font = New Font("Webdings", CSng(12 + (height * 0.1)), FontStyle.Regular)
                ButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonDownStyle.Font = New Font("Webdings", CSng(12 + (height * 0.1)), FontStyle.Regular)
                ButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonGreenStyle.Font = New Font("Webdings", CSng(12 + (height * 0.1)), FontStyle.Regular)
                ButtonGreenStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonOrangeStyle.Font = New Font("Webdings", CSng(12 + (height * 0.1)), FontStyle.Regular)
                ButtonOrangeStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ButtonRedStyle.Font = New Font("Webdings", CSng(12 + (height * 0.1)), FontStyle.Regular)
                ButtonRedStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ' File and preview buttons grow at half the rate, so height 40 gives 12 + 40 *
                ' 0.05 = 14 points.
                FileButtonUpStyle.Font = New Font("Wingdings", CSng(12 + (height * 0.05)), FontStyle.Regular)
                FileButtonDownStyle.Font = New Font("Wingdings", CSng(12 + (height * 0.05)), FontStyle.Regular)
                PreviewButtonUpStyle.Font = New Font("Webdings", CSng(12 + (height * 0.05)), FontStyle.Regular)
                PreviewButtonUpStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                PreviewButtonDownStyle.Font = New Font("Webdings", CSng(12 + (height * 0.05)), FontStyle.Regular)
                PreviewButtonDownStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        End Select
        ' Reassigning the named styles to each column makes the cells take the rebuilt fonts, and
        ' it also puts every cell in these columns back to its up style, whatever green, orange,
        ' red or down style it had before.
        SetColumnButtonFontStyle("_Play", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Pause", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Stop", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Rewind", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Forward", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Previous", "ButtonUpStyle")
        SetColumnButtonFontStyle("_Next", "ButtonUpStyle")
        SetColumnButtonFontStyle("Cue", "ButtonUpStyle")
        SetColumnButtonFontStyle("File", "FileButtonUpStyle")
        SetColumnButtonFontStyle("Preview", "PreviewButtonUpStyle")
        ChannelGrid.EndUpdate() 'un-freeze the grid repainting 

    End Sub

    ''' <summary>
    ''' fontstyle is the name of a grid cell style, not a FontStyle value, and is applied unchanged
    ''' to rows 1 to 64 of the named column.
    ''' </summary>
    Sub SetColumnButtonFontStyle(ByVal column_name As String, ByVal fontstyle As String) 'this sub iterates through a whole column to set the button style

        ' The column is looked up by its name, so the name must match a column in the grid.
        Dim column_index As Integer = ChannelGrid.Cols(column_name).Index

        For i As Short = 1 To 64
            ChannelGrid.SetCellStyle(i, column_index, fontstyle)
        Next i

    End Sub

#End Region


#Region "Populate Grid with Midi IN Notens"

    Sub PopulateGridWithMidiInNotes()
        Dim s As String = ""

        ' The list starts with "-" for no note, then adds the names of notes 0 to 127, each
        ' followed by a separator, giving "-|note0|...|note127|" before the extra entries.
        s = "-|"
        For t As Integer = 0 To 127
            s = s & Midi.MidiNoteString(t) & "|"
        Next

        ' The input column gets two entries after the notes, Matrix and AutoSel, for 131 choices
        ' in all.
        ChannelGrid.Cols("Midi In").ComboList = s & "Matrix|AutoSel"
        For row As Integer = 1 To 64
            ' Every row is reset to "-", so any note already assigned in this column is discarded.
            ChannelGrid.Cols("Midi In").Item(row) = "-"
        Next row
    End Sub

    Sub PopulateGridWithMidiOutNotes()
        Dim s As String = ""
        s = "-|"
        For t As Integer = 0 To 127
            s = s & Midi.MidiNoteString(t) & "|"
        Next

        ' The output column gets Matrix after the notes but no AutoSel, unlike the input column.
        ChannelGrid.Cols("Midi Out").ComboList = s & "Matrix"
        For row As Integer = 1 To 64
            ChannelGrid.Cols("Midi Out").Item(row) = "-"
        Next row
    End Sub

#End Region

#Region "Save / Print Tracksheet"

    Sub SaveTracksheet()
        Dim SavePath As String = ""
        ' The dialog opens in PlaylistDirectory, which is set to the folder chosen below, so the
        ' next save starts there.
        MainForm.SaveFileDialog1.InitialDirectory = PlaylistDirectory
        MainForm.SaveFileDialog1.FileName = ""
        MainForm.SaveFileDialog1.CheckPathExists = True
        MainForm.SaveFileDialog1.ValidateNames = True
        MainForm.SaveFileDialog1.OverwritePrompt = True
        MainForm.SaveFileDialog1.AddExtension = True
        ' With AddExtension and DefaultExt, a name typed without an extension is saved with .xls.
        MainForm.SaveFileDialog1.DefaultExt = "xls"

        If UILanguage = "english" Then
            MainForm.SaveFileDialog1.Title = "Save Tracksheet File..."
            MainForm.SaveFileDialog1.Filter = "Save Excel Sheet (*.xls)|*.xls|" & "All files (*.*)|*.*"
        Else
            MainForm.SaveFileDialog1.Title = "Spurenplan speichern..."
            MainForm.SaveFileDialog1.Filter = "Excel Tabelle speichern (*.xls)|*.xls|" & "Alle Dateien (*.*)|*.*"
        End If
        MainForm.SaveFileDialog1.FilterIndex = 1

        If MainForm.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            SavePath = MainForm.SaveFileDialog1.FileName
            ' Guards against an empty file name even after OK.
            If SavePath = "" Then Exit Sub

            'to avoid any pathing problems or annoations with excel liststyles or external easy editing, we 
            '   first reset our grid to the standard template, export the tracksheet, and then reload the users template
            PlaylistDirectory = ExtractPathname(SavePath)
            ' The layout is swapped only when the template option is on and tracksheet.tvw exists;
            ' the current layout goes to temp.tvw first so it can be restored after the export.
            If Preferences.chkLoadTracksheetTemplate.Checked = True AndAlso File.Exists(ReturnProperPath(UsersMyChannelLayoutsFolder) & "tracksheet.tvw") = True Then
                Save_ChannelGridView(ReturnProperPath(UsersMyChannelLayoutsFolder) & "temp.tvw")
                Open_ChannelGridView(ReturnProperPath(UsersMyChannelLayoutsFolder) & "tracksheet.tvw")
                ChannelGrid.Refresh()
            End If
            ' IncludeFixedCells exports the header cells and VisibleOnly leaves out hidden
            ' columns, so the active layout decides which columns appear; LoadedPlaylistName is
            ' passed as the sheet name.
            ChannelGrid.SaveExcel(SavePath, LoadedPlaylistName, C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells Or C1.Win.C1FlexGrid.FileFlags.VisibleOnly)
            ' The restore depends on temp.tvw existing, and the file is deleted only after the
            ' user's layout has been reloaded from it.
            If Preferences.chkLoadTracksheetTemplate.Checked = True AndAlso File.Exists(ReturnProperPath(UsersMyChannelLayoutsFolder) & "temp.tvw") = True Then
                Open_ChannelGridView(ReturnProperPath(UsersMyChannelLayoutsFolder) & "temp.tvw")
                ChannelGrid.Refresh()
                File.Delete(ReturnProperPath(UsersMyChannelLayoutsFolder) & "temp.tvw")
            End If

            ' The export has already been written here, so an invalid program path only shows an
            ' error and returns without opening it.
            If Preferences.chkOpenExcelAppAfterTracksheetExport.Checked = True Then
                If File.Exists(ExternalExcelAppPath) = False Then
                    If UILanguage = "english" Then
                        MessageBox.Show("The path information for the external Excel Application is invalid!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Pfad Information für die externe Excel Anwendung ist ungültig!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    Exit Sub
                End If
                ' Both paths are wrapped in quote characters so spaces survive the command line,
                ' and window style 1 opens the program normally with focus.
                If File.Exists(SavePath) Then
                    Shell(Chr(34) & ExternalExcelAppPath & Chr(34) & " " & Chr(34) & SavePath & Chr(34), 1)
                End If
            End If
        End If

    End Sub

    Sub PrintTracksheet()
        ChannelGrid.PrintParameters.PrintPreviewDialog.Height = 600
        ' The print header carries the name of the selected preset.
        ChannelGrid.PrintParameters.Header = "Teatro Tracksheet - " & Preset(SelectedPreset).Name

        Dim p As New System.Drawing.Printing.PageSettings
        p.Landscape = True

        ' Set the top, left, right, and bottom margins to 1 inch.
        p.Margins.Left = 100
        p.Margins.Right = 100
        p.Margins.Top = 100
        p.Margins.Bottom = 100

        ' The landscape page and margins are set as the print document's defaults before
        ' PrintGrid, so the dialogs open with them.
        ChannelGrid.PrintParameters.PrintDocument.DefaultPageSettings = p

        ' The print, preview and page setup dialogs all appear, so the user can still change these
        ' settings before anything is printed.
        ChannelGrid.PrintGrid("Teatro Tracksheet", C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog)

    End Sub

#End Region


End Module
