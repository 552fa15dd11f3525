' Writes the main channel grid's layout to a plain-text file and exports the grid's contents to an
' Excel workbook. The layout writer puts a header line first, then sections that each start with a
' line beginning "~ [" and end with a lone "~", holding one value per line, so anything reading
' the file must take values in exactly this order. Both routines read MainForm.SfGrid and
' module-level style settings directly. Each shows a busy indicator, a wait cursor or a message
' window, and clears it on both the success and the failure path. The Excel export hides columns
' for the conversion and afterwards restores their visibility from the column setup checkboxes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Syncfusion.GridExcelConverter
Imports System.IO
Imports Microsoft.Win32
Imports AudioSoundEditor
Imports System_Audio
Imports System_Buses
Imports System_Hotkeys

Module File_ReadWrite


#Region "Channel Grid Layout Files"

#Region "Save Channel Grid Layout Format 5.0"

    ''' <summary>
    ''' Uses FileMode.CreateNew, so an existing file with this name makes the open fail and the
    ''' routine ends through NoSave with an error message; the caller has to make sure the name is
    ''' free. Nothing is returned, and success or failure shows only in the system message log.
    ''' </summary>
    Public Sub Save_Channel_Grid_Layout_Format_5_0(ByVal filename As String)

        Dim fs As FileStream
        Dim sw As StreamWriter

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        SystemMessages.AddSystemMessage("Writing Channel Grid Layout Version 5 ...", "System")

        ' From here on, any runtime error jumps to NoSave. This includes failing to create the
        ' file and any failed grid or font access, and whatever was already written stays in the
        ' file.
        On Error GoTo NoSave

        fs = New FileStream(filename, FileMode.CreateNew, FileAccess.Write)
        sw = New StreamWriter(fs)

        ' The version header is the first line of the file, ahead of every section.
        sw.WriteLine("{Teatro Channel Grid Layout Fileformat 5.0}")

        ' Each grid column adds three lines: the Tag of its row-1 cell, a hidden flag of 1 or 0,
        ' and a width. A grid with 30 columns therefore adds 90 lines to this section.
        sw.WriteLine("~ [Column Sizes And Hidden Status]")
        Dim colsize As Integer
        ' Suspends grid repainting while hidden columns are briefly shown and re-hidden below.
        MainForm.SfGrid.BeginUpdate()
        For i As Integer = 1 To MainForm.SfGrid.ColCount
            sw.WriteLine(CStr(MainForm.SfGrid(1, i).Tag))
            ' For a hidden column, the column is unhidden just long enough to read the width it
            ' has when shown, then hidden again. The saved width is the one to restore, and the
            ' grid ends up looking the same as before.
            If MainForm.SfGrid.Cols.Hidden(i) = True Then
                MainForm.SfGrid.Cols.Hidden(i) = False
                colsize = MainForm.SfGrid.Cols.Size(i)
                MainForm.SfGrid.Cols.Hidden(i) = True
                ' VB converts True to -1, so Math.Abs gives 1 for hidden and 0 for visible.
                sw.WriteLine(Math.Abs(CInt(MainForm.SfGrid.Cols.Hidden(i))).ToString)
                sw.WriteLine(colsize.ToString)
            Else
                sw.WriteLine(Math.Abs(CInt(MainForm.SfGrid.Cols.Hidden(i))).ToString)
                sw.WriteLine(MainForm.SfGrid.Cols.Size(i).ToString)
            End If
        Next i
        MainForm.SfGrid.EndUpdate()

        sw.WriteLine("~ [Row Height]")
        ' Only row 1's height is stored, as the single row height for the layout.
        sw.WriteLine(MainForm.SfGrid.RowHeights(1).ToString)

        sw.WriteLine("~ [Frozen Columns]")
        ' The frozen-column setting is written as a single value.
        sw.WriteLine(SfGrid_FixedColumns)

        sw.WriteLine("~ [Global Column Header Style]")
        ' Each font is stored as three lines: face name, size, and style flags. Int drops the
        ' fraction, so 9.75 pt is saved as 9. The style flags are written as an integer, so Bold
        ' plus Italic becomes 1 + 2 = 3.
        sw.WriteLine(SfGridColumnHeaderStyle.Font.Facename)
        sw.WriteLine(Int(SfGridColumnHeaderStyle.Font.Size).ToString)
        sw.WriteLine(CInt(SfGridColumnHeaderStyle.Font.FontStyle).ToString)

        sw.WriteLine("~ [Global Row Header Style]")
        sw.WriteLine(SfGridRowHeaderStyle.Font.Facename)
        sw.WriteLine(Int(SfGridRowHeaderStyle.Font.Size).ToString)
        sw.WriteLine(CInt(SfGridRowHeaderStyle.Font.FontStyle).ToString)

        'Define local grid column style

        'Standard

        sw.WriteLine("~ [Local Column Style - Key]")
        ' Each local column style is read from the font of that column's row-1 cell. The SfG_
        ' constants give the column index, and each column gets the same three-line triple under
        ' its own section name.
        sw.WriteLine(MainForm.SfGrid(1, SfG_Key).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Key).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Key).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Status]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Status).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Status).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Status).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Info]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Info).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Info).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Info).Font.FontStyle).ToString)

        Dim ChannelStateFont As Font

        'Progressbar Font
        Select Case SfGridChannelCountdownModeOnPlay
            ' Every case from 0 through 11 passes the same 9 pt Segoe UI regular font to
            ' Get_Progressbar_Font, so the saved progress font does not depend on the countdown
            ' mode. A mode outside 0–11 leaves ChannelStateFont as Nothing, and the .Name access
            ' below then raises an error that goes to NoSave.
            Case 0
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 1
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 2
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 3
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 4
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 5
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 6
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 7
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 8
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 9
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 10
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
            Case 11
                ChannelStateFont = Get_Progressbar_Font(New Font("Segoe UI", 9, FontStyle.Regular))
        End Select

        sw.WriteLine("~ [Local Column Style - Progress]")
        ' This is a System.Drawing.Font, so Name, Size and Style are used instead of the grid
        ' font's Facename and FontStyle. The three-line layout stays the same.
        sw.WriteLine(ChannelStateFont.Name)
        sw.WriteLine(Int(ChannelStateFont.Size).ToString)
        sw.WriteLine(CInt(ChannelStateFont.Style).ToString)

        sw.WriteLine("~ [Local Column Style - Sound]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Sound).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Sound).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Sound).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Soundlist]")
        ' The soundlist style comes from element 1 of SfGrid_SoundlistArray, not from a grid cell.
        sw.WriteLine(SfGrid_SoundlistArray(1).Font.Name)
        sw.WriteLine(Int(SfGrid_SoundlistArray(1).Font.Size).ToString)
        sw.WriteLine(CInt(SfGrid_SoundlistArray(1).Font.Style).ToString)

        sw.WriteLine("~ [Local Column Style - Time]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Time).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Time).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Time).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Countdown]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Countdown).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Countdown).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Countdown).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Length]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Length).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Length).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Length).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Range Start]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_RangeStart).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_RangeStart).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_RangeStart).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Range End]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_RangeEnd).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_RangeEnd).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_RangeEnd).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Fade In]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_FadeIn).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_FadeIn).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_FadeIn).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Fade In Curve]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_FadeInCurve).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_FadeInCurve).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_FadeInCurve).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Fade Out]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_FadeOut).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_FadeOut).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_FadeOut).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Fade Out Curve]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_FadeOutCurve).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_FadeOutCurve).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_FadeOutCurve).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Output]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Output).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Output).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Output).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Surround]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Surround).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Surround).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Surround).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Volume]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Volume).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Volume).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Volume).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Pan]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Pan).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Pan).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Pan).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Varispeed]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_Varispeed).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_Varispeed).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_Varispeed).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Play Group]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_PlayGroup).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_PlayGroup).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_PlayGroup).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Stop Group]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_StopGroup).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_StopGroup).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_StopGroup).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Midi In]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MidiIn).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MidiIn).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MidiIn).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Midi In Channel]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MidiInChannel).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MidiInChannel).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MidiInChannel).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Midi Out]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MidiOut).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MidiOut).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MidiOut).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - Midi Out Channel]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MidiOutChannel).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MidiOutChannel).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MidiOutChannel).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - GPIO In]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_GPIOIn).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_GPIOIn).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_GPIOIn).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - GPIO Out]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_GPIOOut).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_GPIOOut).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_GPIOOut).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - MTC Start]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MTCStart).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MTCStart).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MTCStart).Font.FontStyle).ToString)

        sw.WriteLine("~ [Local Column Style - MTC Stop]")
        sw.WriteLine(MainForm.SfGrid(1, SfG_MTCStop).Font.Facename)
        sw.WriteLine(Int(MainForm.SfGrid(1, SfG_MTCStop).Font.Size).ToString)
        sw.WriteLine(CInt(MainForm.SfGrid(1, SfG_MTCStop).Font.FontStyle).ToString)

        'End Local Column Styles

        sw.WriteLine("~")

        ' Closing the writer first flushes its buffered text into the stream. Closing only the
        ' FileStream could leave the last lines unwritten.
        sw.Close()
        fs.Close()
        fs.Dispose()

        SystemMessages.AddSystemMessage("Writing Channel Grid Layout Version 5 - Done!", "System")

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Leaves before the NoSave label so the success path does not fall into the error
        ' handling.
        Exit Sub

NoSave:

        ' Either object can still be Nothing if the error happened while the stream or the writer
        ' was being created, so each is checked before it is closed.
        If sw IsNot Nothing Then sw.Close()
        If fs IsNot Nothing Then
            fs.Close()
            fs.Dispose()
        End If

        SystemMessages.AddSystemMessage("Writing Channel Grid Layout Version 5 - Error!", "System")

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#End Region

#Region "Tracksheet Export"

    'Export Tracksheet To Excel Format
    Public Sub SfGrid_Save_Tracksheet_To_Excel_Format()

        ' The dialog opens in the last playlist folder. It checks paths and names and asks before
        ' overwriting.
        SaveFileDialog.InitialDirectory = PlaylistDirectory
        SaveFileDialog.FileName = ""
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.AddExtension = True
        ' With AddExtension on, a name typed without an extension gets ".xls" added.
        SaveFileDialog.DefaultExt = "xls"

        ' Any UILanguage value other than "english" gets the German dialog texts.
        If UILanguage = "english" Then
            SaveFileDialog.Title = "Save Tracksheet File..."
            SaveFileDialog.Filter = "Save Excel Sheet (*.xls)|*.xls|All files (*.*)|*.*"
        Else
            SaveFileDialog.Title = "Spurenplan speichern..."
            SaveFileDialog.Filter = "Excel Tabelle speichern (*.xls)|*.xls|Alle Dateien (*.*)|*.*"
        End If

        ' Selects the first filter entry, the Excel one, as the default.
        SaveFileDialog.FilterIndex = 1

        ' Called with False before the modal dialog and with True after it returns, bracketing
        ' only the dialog.
        VisualStyler_CommonDialogs(False)

        Dim res As DialogResult = SaveFileDialog.ShowDialog
        Dim filename As String

        VisualStyler_CommonDialogs(True)

        If res = DialogResult.OK Then

            filename = SaveFileDialog.FileName

            ' An empty file name ends the routine with nothing exported.
            If filename = "" Then
                Exit Sub
            End If

            ' Remembers the chosen folder so the next save dialog starts there.
            PlaylistDirectory = ExtractPathname(filename)

            If UILanguage = "english" Then
                Message.lblMessage.Text = "Exporting Tracksheet..."
            Else
                Message.lblMessage.Text = "Exportiere Spurenplan..."
            End If

            ' Show and Refresh paint the progress message right away; the following pause comes
            ' before the grid work starts.
            Message.Show()
            Message.Refresh()

            Wait(500)

            ' Repainting stays suspended until the Finally block calls EndUpdate, including when
            ' the conversion throws.
            MainForm.SfGrid.BeginUpdate()

            Try

            ' Columns are hidden first so that, with DoNotExport set below, they are left out of
            ' the workbook.
            SfGrid_Save_Tracksheet_Hide_Columns()

            Dim GridExcelConverter As New GridExcelConverterControl
            GridExcelConverter.AutoFitRows = True
            GridExcelConverter.ExportBorders = True
            GridExcelConverter.ExportHiddenColumnsMode = GridExcelConverterControl.ExportHiddenColumns.DoNotExport
            ' With ExportStyle off, only the cell contents go into the sheet and grid cell
            ' formatting is not carried over.
            GridExcelConverter.ExportStyle = False
            GridExcelConverter.ExcelVersion = Syncfusion.XlsIO.ExcelVersion.Excel2016

            ' Writes the grid model to the chosen file. There is no Catch, so an exception here
            ' still runs the Finally block and then passes to the caller, which skips the Excel
            ' launch below.
            GridExcelConverter.GridToExcel(MainForm.SfGrid.Model, filename)

            Finally

            ' Column visibility is rebuilt from the column setup checkboxes, not from a saved
            ' copy, so the grid shows whatever those checkboxes say after the export.
            ColumnsSetup.Show_Hide_Columns_Based_On_Checkboxes()

            MainForm.SfGrid.EndUpdate()

            Message.Hide()

            End Try

            ' Launching the external Excel application happens only when the preference checkbox
            ' is ticked. An invalid application path shows a localized error and opens nothing.
            If Preferences.chkOpenExcelAppAfterTracksheetExport.Checked = True Then
                If Not File.Exists(ExternalExcelAppPath) Then
                    If UILanguage = "english" Then
                        MessageBox.Show("The path information for the external Excel Application is invalid!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Pfad Information für die externe Excel Anwendung ist ungültig!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    ' Nothing is launched if the export left no file at the chosen path.
                    If File.Exists(filename) = False Then
                        Exit Sub
                    Else
                        Dim ProcessId As Object
                        ' The application path and the file name are each wrapped in quotes so
                        ' paths with spaces stay single arguments. Wait is False, so the routine
                        ' returns without waiting for the launched process.
                        ProcessId = Shell("""" & ExternalExcelAppPath & """" & " """ & filename & """", AppWinStyle.NormalFocus, False, -1)
                    End If
                End If
            End If

        End If

    End Sub

#End Region

End Module
