' Keeps a play log in the main form's logging grid: one row per played file, with artist, title,
' start date and time, and a running length. Log_Slot maps each channel to its grid row.
' Create_Log_Entry clears that mapping so Fill_Log picks a free row through Assign_Slot; each
' later Fill_Log call for the channel adds one second to the row's length. A row counts as free
' while its length cell is empty. Save, print and backup first drop such rows and then export the
' grid through the Syncfusion converters. Insert and remove shift the slot numbers so each channel
' keeps writing to its own row.
Imports System.IO
Imports Syncfusion.Windows.Forms.Grid

Module Logging

#Region "Declarations"

    ''' <summary>
    ''' Grid row used by each channel, indexed by channel number 1 to 64. Zero means the channel has
    ''' no row yet, and the next Fill_Log assigns one.
    ''' </summary>
    Public Log_Slot(64) As Integer
    Public Log_FileDirectory As String
    Public Log_NotEmpty As Boolean
    ''' <summary>
    ''' Seconds counted for each channel's current row. Fill_Log adds one per call and shows the
    ''' total in the length column.
    ''' </summary>
    Public Log_Time(64) As Double
    ''' <summary>
    ''' Fixed grid column indexes. Column 0 holds the row number and serves as the row header that
    ''' Select_Log_Row_Header highlights.
    ''' </summary>
    Private NumberColumn As Integer = 0
    Private ArtistColumn As Integer = 1
    Private TitleColumn As Integer = 2
    Private DateColumn As Integer = 3
    Private TimeColumn As Integer = 4
    Private LengthColumn As Integer = 5
    Private NotesColumn As Integer = 6
    ''' <summary>
    ''' Row whose number cell is highlighted now. Insert_Row and Remove_Row adjust it so the
    ''' highlight can be reset on the row that really holds it.
    ''' </summary>
    Public Log_previous_row_selection As Integer = 1
    Public Log_current_row_selection As Integer = 1
#End Region

#Region "Assign Slot"

    ''' <summary>
    ''' Picks the first grid row from 1 upward whose length cell is empty. Example: rows 1 to 3 have
    ''' lengths and row 4 is empty, so the channel gets row 4. Fill_Log writes "00:00:00" into that
    ''' cell right away, so the next call skips the row. Channel 0 is ignored.
    ''' </summary>
    Public Sub Assign_Slot(ByVal channel As Int16)
        Dim search, last_free_slot As Integer
        If channel = 0 Then Exit Sub
        last_free_slot = 0
        With MainForm
            ' No early exit, so the loop always runs to the end. When no row is free, search ends
            ' at RowCount + 1.
            For search = 1 To .SfGridLogging.RowCount
                If .SfGridLogging(search, LengthColumn).Text = "" Then
                    If last_free_slot = 0 Then
                        last_free_slot = search
                    End If
                End If
            Next
        End With
        ' When every row is used, the grid grows by one. The old RowCount + 1 left in search is
        ' then exactly the new last row.
        If last_free_slot = 0 Then
            MainForm.SfGridLogging.RowCount += 1
            Log_Slot(channel) = search
        Else
            Log_Slot(channel) = last_free_slot
        End If


    End Sub

#End Region

#Region "Create Log Entry"

    ''' <summary>
    ''' Starts a new log row for the channel, but only while the enable-logging menu item is
    ''' checked.
    ''' </summary>
    Public Sub Create_Log_Entry(ByVal channel As Int16)
        If channel = 0 Then Exit Sub
        If MainForm.mnuEnableLogging.Checked <> True Then Exit Sub
        ' Dropping the old slot makes Fill_Log assign a fresh row, so a channel that already had a
        ' row gets a new entry instead of adding to the old length.
        Log_Slot(channel) = 0
        Fill_Log(channel)
    End Sub

#End Region

#Region "Fill Log"
    ''' <summary>
    ''' Called once per tick for a channel. The first call fills the row's text and sets its length
    ''' to zero. Each later call adds one to Log_Time and writes it as the length. Example: the
    ''' third call sets Log_Time to 2 and shows the string ConvertSecondsToTimeString gives for 2
    ''' seconds. Any error skips the rest of the sub without a message.
    ''' </summary>
    Public Sub Fill_Log(ByVal channel As Int16)
        Dim Timetext As String
        Dim FileText As String
        On Error GoTo Err_Log

        If channel = 0 Then Exit Sub

        ' A channel cleared by Create_Log_Entry, Clear_Log or a row deletion gets its row here.
        If Log_Slot(channel) = 0 Then Assign_Slot(channel)
        With MainForm
            ' Name, date and time are written only while the title is empty, so later ticks keep
            ' the values from the first call.
            If .SfGridLogging(Log_Slot(channel), TitleColumn).Text = "" Then
                FileText = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)
                ' The split uses the last " - ". "A - B - C" gives title "C" and artist "A - B".
                ' Without a separator the whole name becomes the title and the artist stays empty.
                If FileText.Contains(" - ") Then
                    .SfGridLogging(Log_Slot(channel), TitleColumn).Text() = FileText.Substring(FileText.LastIndexOf(" - ") + 3)
                    .SfGridLogging(Log_Slot(channel), ArtistColumn).Text() = FileText.Substring(0, FileText.LastIndexOf(" - "))
                Else
                    .SfGridLogging(Log_Slot(channel), TitleColumn).Text() = FileText
                End If


                ' Date and time come from when the row is first filled, which marks when the entry
                ' started.
                .SfGridLogging(Log_Slot(channel), DateColumn).Text() = Date.Today.ToShortDateString
                .SfGridLogging(Log_Slot(channel), TimeColumn).Text() = Date.Now.ToShortTimeString

                ' Scrolls the new entry into view and moves the row-header highlight to it.
                Dim line = GridRangeInfo.Row(Log_Slot(channel))
                .SfGridLogging.ScrollCellInView(line)
                Select_Log_Row_Header(Log_Slot(channel), 0)

            End If
            ' An empty length means this is the row's first tick. "00:00:00" starts the counter
            ' and also marks the row as taken for Assign_Slot.
            If .SfGridLogging.Item(Log_Slot(channel), LengthColumn).Text = "" Then
                .SfGridLogging.Item(Log_Slot(channel), LengthColumn).Text = "00:00:00"
                Log_Time(channel) = 0
            Else
                ' The length is rebuilt from the counter on each tick, not parsed back from the
                ' cell.
                Log_Time(channel) += 1
                Timetext = ConvertSecondsToTimeString(Log_Time(channel))

                .SfGridLogging.Item(Log_Slot(channel), LengthColumn).Text() = Timetext
            End If
        End With
Err_Log:
    End Sub
#End Region

#Region "Save Log Backup"

    ''' <summary>
    ''' Exports the whole grid as an .xls file whose name carries the current date and time. The
    ''' file goes to the log folder if that folder exists, or else to the desktop. Any error ends
    ''' the sub silently.
    ''' </summary>
    Public Sub Save_Log_Backup()
        Dim cntrl As New Syncfusion.GridExcelConverter.GridExcelConverterControl
        Dim path As String = ""
        On Error GoTo L1
        cntrl.AutoFitRows = True ' Set it to TRUE to allow the size of the Rows to be set according to the content
        cntrl.ExportBorders = True ' Set the borders option to TRUE to export the border
        cntrl.ExportHiddenColumnsMode = Syncfusion.GridExcelConverter.GridExcelConverterControl.ExportHiddenColumns.Ignore
        cntrl.ExportStyle = True 'Set it to TRUE to export the style opf the Grid
        cntrl.ExcelVersion = Syncfusion.XlsIO.ExcelVersion.Excel2016
        ' A trailing backslash is added if missing, so the folder and file name join into one
        ' valid path.
        If Directory.Exists(LogFileDirectory) Then
            If Not LogFileDirectory.EndsWith("\") Then LogFileDirectory &= "\"
            ' Slashes in the date and colons in the time are replaced because Windows file names
            ' cannot contain them.
            path = LogFileDirectory & "Log Backup (" & Date.Today.ToShortDateString.Replace("/", "-") & " " & Date.Now.ToLongTimeString.Replace(":", "-") & ").xls"
        Else
            If DesktopPath.EndsWith("\") = False Then DesktopPath &= "\"
            path = DesktopPath & "Log Backup (" & Date.Today.ToShortDateString.Replace("/", "-") & " " & Date.Now.ToLongTimeString.Replace(":", "-") & ").xls"
        End If

        ' Unlike Save_Logging_File, the backup does not drop rows with empty lengths first.
        cntrl.GridToExcel(MainForm.SfGridLogging.Model, path)
L1:
    End Sub

#End Region

#Region "Check If Log Is Empty"

    ''' <summary>
    ''' Looks at every data cell from row 1 and column 1, so the header row and the number column
    ''' never count. The first non-empty cell triggers the warning and then the backup, each only if
    ''' its preference is checked. The sub then stops.
    ''' </summary>
    Public Sub Check_If_Log_Is_Empty()
        On Error GoTo L1
        Log_NotEmpty = False
        With MainForm
            For row = 1 To .SfGridLogging.RowCount
                For col = 1 To .SfGridLogging.ColCount
                    If .SfGridLogging(row, col).Text <> "" Then
                        ' Both steps can run: the user may save through the dialog, and the
                        ' automatic backup is still written afterwards.
                        If Preferences.chkShowWarningIfLogNotEmpty.Checked Then Log_NotEmptyWarning()
                        If Preferences.chkBackupLogFileIfNotEmpty.Checked Then Save_Log_Backup()
                        Exit Sub
                    End If
                Next
            Next
        End With
L1:
    End Sub

#End Region

#Region "Warning Message Log Not Empty"

    ''' <summary>
    ''' Asks in the UI language whether to save the log. Choosing Yes switches the left tab control
    ''' to index 1 and opens the save dialog.
    ''' </summary>
    Public Sub Log_NotEmptyWarning()
        Dim res As DialogResult
        If UILanguage = "english" Then
            res = MessageBox.Show("The log list still contains log entries! Would you like to save them?" & vbNewLine & vbNewLine & "- Select [Yes], if you want to save the log list now." & vbNewLine & "- Select [No], if you don't want to save the log list.", "Log List Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        Else
            res = MessageBox.Show("Die Log-Liste enthält noch Daten! Wollen Sie diese abspeichern?" & vbNewLine & vbNewLine & "- Wählen Sie [Ja], wenn Sie die Log Daten abspeichern möchten." & vbNewLine & "- Wählen Sie [Nein], wenn Sie die Log Daten nicht speichern möchten.", "Log Listen Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If res = DialogResult.Yes Then
            MainForm.tabLeft.SelectTab(1)
            Save_Logging_File()
        End If
    End Sub

#End Region

#Region "Load Logging File"

    ''' <summary>
    ''' Lets the user pick an .xls file and replaces the grid with its contents. The chosen folder
    ''' becomes the new log folder. Dialog errors jump to the end label.
    ''' </summary>
    Public Sub Load_Logging_File()
        Dim OpenFileDialog_FileName, FileExtension As String
        On Error GoTo L1
        OpenFileDialog.InitialDirectory = LogFileDirectory
        OpenFileDialog.FileName = ""
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = "xls"
        If UILanguage = "english" Then
            OpenFileDialog.Title = "Open Log File..."
            OpenFileDialog.Filter = "Excel Sheet (*.xls)|*.xls|All files (*.*)|*.*"
        Else
            OpenFileDialog.Title = "Log Datei öffnen..."
            OpenFileDialog.Filter = "Excel Tabelle (*.xls)|*.xls|Alle Dateien (*.*)|*.*"
        End If
        VisualStyler_CommonDialogs(False)
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            OpenFileDialog_FileName = OpenFileDialog.FileName
            LogFileDirectory = ExtractPathname(OpenFileDialog_FileName)
            ''=======================================
            '' reset Value
            ''=======================================
            For i = 1 To 64
                ' Every channel loses its row and counter, so no playing channel keeps writing
                ' into rows that now belong to the loaded file.
                Log_Slot(i) = 0
                Log_Time(i) = 0
            Next
            ' The grid is emptied before the extension check. A file that is not imported
            ' therefore leaves an empty grid.
            MainForm.SfGridLogging.RowCount = 0
            ''=======================================
            '' get file-extension
            ''=======================================
            FileExtension = OpenFileDialog.FileName.Substring(OpenFileDialog.FileName.Length - 3)
            ' The check takes the last three characters and compares them exactly, so a name
            ' ending in "XLS" is not imported.
            If FileExtension = "xls" Then
                Dim cntrl As New Syncfusion.GridExcelConverter.GridExcelConverterControl
                cntrl.ExcelToGrid(OpenFileDialog_FileName, MainForm.SfGridLogging.Model)

                ' Cell colours that came in with the import are replaced by the grid's own
                ' background in all six data columns.
                For i = 1 To MainForm.SfGridLogging.RowCount
                    MainForm.SfGridLogging.Item(i, ArtistColumn).BackColor = MainForm.SfGridLogging.BackColor
                    MainForm.SfGridLogging.Item(i, TitleColumn).BackColor = MainForm.SfGridLogging.BackColor
                    MainForm.SfGridLogging.Item(i, DateColumn).BackColor = MainForm.SfGridLogging.BackColor
                    MainForm.SfGridLogging.Item(i, TimeColumn).BackColor = MainForm.SfGridLogging.BackColor
                    MainForm.SfGridLogging.Item(i, LengthColumn).BackColor = MainForm.SfGridLogging.BackColor
                    MainForm.SfGridLogging.Item(i, NotesColumn).BackColor = MainForm.SfGridLogging.BackColor
                Next
            End If
        End If
        VisualStyler_CommonDialogs(True)
L1:
    End Sub
#End Region

#Region "Save Logging File"

    ''' <summary>
    ''' Writes the log as PDF, Word or Excel, chosen by the last three characters of the file name.
    ''' First it drops every row with an empty length, then it can open the result in the external
    ''' Excel application. The grid stays in BeginUpdate until the matching EndUpdate in the chosen
    ''' branch or after L1.
    ''' </summary>
    Public Sub Save_Logging_File()
        Dim SaveFileDialog_Filename As String = ""
        Dim FileExtension As String
        On Error GoTo L1
        SaveFileDialog.InitialDirectory = LogFileDirectory
        SaveFileDialog.FileName = ""
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.AddExtension = True
        ' With default extension "txt", a name typed without an extension ends in "txt". That
        ' falls to Case Else, which exports nothing.
        SaveFileDialog.DefaultExt = "txt"
        If UILanguage = "english" Then
            SaveFileDialog.Title = "Save Log File..."
            SaveFileDialog.Filter = "PDF Document (*.pdf)|*.pdf|Word Document (*.doc)|*.doc|Excel Sheet (*.xls)|*.xls|All files (*.*)|*.*"
        Else
            SaveFileDialog.Title = "Log Datei speichern..."
            SaveFileDialog.Filter = "PDF Dokument (*.pdf)|*.pdf|Word Dokument (*.doc)|*.doc|Excel Tabelle (*.xls)|*.xls|Alle Dateien (*.*)|*.*"
        End If
        VisualStyler_CommonDialogs(False)
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            SaveFileDialog_Filename = SaveFileDialog.FileName
            ' This exit happens before BeginUpdate and the message window, so there is nothing to
            ' undo here.
            If SaveFileDialog_Filename = "" Then Exit Sub
            LogFileDirectory = ExtractPathname(SaveFileDialog_Filename)

            If UILanguage = "english" Then
                Message.lblMessage.Text = "Exporting Log List..."
            Else
                Message.lblMessage.Text = "Exportiere Log Liste..."
            End If
            Message.Show()
            Message.Refresh()
            Wait(500)
            With MainForm
                ' Rows are removed from the bottom up. Each removal shifts only the rows below it,
                ' which have already been checked.
                .SfGridLogging.BeginUpdate()
                For row = MainForm.SfGridLogging.RowCount To 1 Step -1
                    If MainForm.SfGridLogging(row, LengthColumn).Text = "" Then
                        Remove_Log_Row(row)
                    End If
                Next
            End With

            FileExtension = SaveFileDialog.FileName.Substring(SaveFileDialog.FileName.Length - 3)
            Dim shellResult
            ' Like the loader, this compares lower case exactly, so "LOG.PDF" falls to Case Else.
            Select Case FileExtension
                Case "pdf"
                    Dim GridToPDF As New Syncfusion.GridHelperClasses.GridPDFConverter()
                    GridToPDF.ShowHeader = False
                    GridToPDF.ShowFooter = False
                    GridToPDF.Margins.Top = 30
                    GridToPDF.Margins.Left = 30
                    ' The number column is hidden only for the export and shown again right after,
                    ' so the file holds just the log data.
                    MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = True
                    GridToPDF.ExportToPdf(SaveFileDialog_Filename, MainForm.SfGridLogging)
                    MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = False
                    MainForm.SfGridLogging.EndUpdate()
                    Message.Hide()
                Case "doc"
                    Dim GridToWord As New Syncfusion.GridHelperClasses.GridWordConverter()
                    ' Besides hiding the column, the Word export blanks its header text. The text
                    ' is restored afterwards from tmp.
                    Dim tmp As String = MainForm.SfGridLogging(0, NumberColumn).Text
                    MainForm.SfGridLogging(0, NumberColumn).Text = ""
                    MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = True
                    GridToWord.GridToWord(SaveFileDialog_Filename, MainForm.SfGridLogging)
                    MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = False
                    MainForm.SfGridLogging(0, NumberColumn).Text = tmp
                    MainForm.SfGridLogging.EndUpdate()
                    Message.Hide()
                Case "xls"
                    Dim cntrl As New Syncfusion.GridExcelConverter.GridExcelConverterControl
                    cntrl.AutoFitRows = True ' Set it to TRUE to allow the size of the Rows to be set according to the content
                    cntrl.ExportBorders = True ' Set the borders option to TRUE to export the border
                    cntrl.ExportHiddenColumnsMode = Syncfusion.GridExcelConverter.GridExcelConverterControl.ExportHiddenColumns.Ignore
                    cntrl.ExportStyle = True 'Set it to TRUE to export the style opf the Grid
                    cntrl.ExcelVersion = Syncfusion.XlsIO.ExcelVersion.Excel2016
                    cntrl.GridToExcel(MainForm.SfGridLogging.Model, SaveFileDialog_Filename)
                    MainForm.SfGridLogging.EndUpdate()
                    Message.Hide()
                Case Else

                    MainForm.SfGridLogging.EndUpdate()
                    Message.Hide()
                    Exit Sub
            End Select
            ' Runs only after an export that got past Case Else. An invalid application path shows
            ' an error and exports nothing more. A missing output file just ends the sub.
            If Preferences.chkOpenExcelAppAfterLogExport.Checked Then
                If File.Exists(ExternalExcelAppPath) = False Then
                    If UILanguage = "english" Then
                        MessageBox.Show("The path information for the external Excel Application is invalid!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Pfad Information für die externe Excel Anwendung ist ungültig!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Exit Sub
                End If
                If File.Exists(SaveFileDialog_Filename) = False Then Exit Sub
                ' Both the program path and the file name are wrapped in double quotes, so paths
                ' with spaces reach the program as two arguments.
                shellResult = Shell(Chr(34) & ExternalExcelAppPath & Chr(34) & " " & Chr(34) & SaveFileDialog_Filename & Chr(34), AppWinStyle.NormalFocus)
            End If
        End If
        VisualStyler_CommonDialogs(True)
L1:
        ' Also reached after an error, which ends the BeginUpdate started above and then reports
        ' the error.
        MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = False
        Message.Hide()
        MainForm.SfGridLogging.EndUpdate()
        ReportError("Logging:Save_Logging_File")
    End Sub
#End Region

#Region "Insert Log Row"

    ''' <summary>
    ''' Inserts a blank row at the selected row. Every slot at or below that row moves down by one
    ''' so channels follow their rows. Example: selected row 5, and a channel on row 5 moves to row
    ''' 6.
    ''' </summary>
    Public Sub Insert_Row()
        If Log_current_row_selection > 0 Then
            MainForm.SfGridLogging.Rows.InsertRange(Log_current_row_selection, 1)
            For i = 1 To 64
                If Log_Slot(i) >= Log_current_row_selection Then Log_Slot(i) += 1
            Next
        End If
        ' The row that was highlighted has moved down one row, so the previous index points to it.
        ' Select_Log_Row_Header then clears its highlight there and highlights the new blank row.
        Log_previous_row_selection = Log_current_row_selection + 1
        Select_Log_Row_Header(Log_current_row_selection, 0)

    End Sub

#End Region

#Region "Remove Log Row"

    ''' <summary>
    ''' Deletes one grid row. Channels below follow their rows up; a channel whose row is deleted
    ''' starts a new one, as after Clear_Log.
    ''' </summary>
    Private Sub Remove_Log_Row(ByVal row As Integer)
        MainForm.SfGridLogging.Rows.RemoveRange(row, row)
        For i = 1 To 64
            If Log_Slot(i) = row Then Log_Slot(i) = 0
            If Log_Slot(i) > row Then Log_Slot(i) -= 1
        Next
    End Sub

    ''' <summary>
    ''' Deletes the selected row. The row below moves up into the same index.
    ''' </summary>
    Public Sub Remove_Row()
        If Log_current_row_selection > 0 Then
            Remove_Log_Row(Log_current_row_selection)
        End If
        ' The highlighted row is gone. Pointing the previous index at the same number lets
        ' Select_Log_Row_Header reset that cell and highlight it again, now for the row that moved
        ' up.
        Log_previous_row_selection = Log_current_row_selection
        Select_Log_Row_Header(Log_current_row_selection, 0)

    End Sub

#End Region

#Region "Clear Loglist"

    ''' <summary>
    ''' After the user confirms, it resets every channel's row and counter and rebuilds the grid as
    ''' 50 empty rows.
    ''' </summary>
    Public Sub Clear_Log()
        Dim result As DialogResult
        If UILanguage = "english" Then
            result = MessageBox.Show("Delete all Log entries?", "Log List", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else
            result = MessageBox.Show("Alle Log Einträge löschen?", "Log Liste", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If result = DialogResult.No Then Exit Sub
        With MainForm.SfGridLogging
            For i = 1 To 64
                Log_Slot(i) = 0
                Log_Time(i) = 0
            Next
            ' Setting the count to zero first drops all old cell contents. The second line then
            ' adds 50 fresh rows.
            .RowCount = 0
            .RowCount = 50
        End With

    End Sub

#End Region

#Region "Print Loglist"

    ''' <summary>
    ''' Prints only the filled rows, with white data cells and the number column hidden. It shows a
    ''' preview, then the print dialog, and prints unless the dialog is cancelled. The grid's
    ''' colours and number column are restored after the Try block, on success, cancel or error
    ''' alike.
    ''' </summary>
    Public Sub Print_Loglist()
        MainForm.SfGridLogging.BeginUpdate()
        MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = True
        With MainForm


            ' Empty-length rows are deleted from the grid itself, not just left out of the print,
            ' and any channel on such a row loses its slot.
            For row = .SfGridLogging.RowCount To 1 Step -1
                If .SfGridLogging(row, LengthColumn).Text = "" Then
                    Remove_Log_Row(row)
                End If
            Next
            For i = 1 To .SfGridLogging.RowCount
                .SfGridLogging.Item(i, ArtistColumn).BackColor = Color.White
                .SfGridLogging.Item(i, TitleColumn).BackColor = Color.White
                .SfGridLogging.Item(i, DateColumn).BackColor = Color.White
                .SfGridLogging.Item(i, TimeColumn).BackColor = Color.White
                .SfGridLogging.Item(i, LengthColumn).BackColor = Color.White
                .SfGridLogging.Item(i, NotesColumn).BackColor = Color.White
            Next
        End With
        Try
            Dim result As DialogResult = System.Windows.Forms.DialogResult.None
            Dim printDocument As Syncfusion.GridHelperClasses.GridPrintDocumentAdv = New Syncfusion.GridHelperClasses.GridPrintDocumentAdv(MainForm.SfGridLogging)
            Dim printPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
            printPreviewDialog1.Document = printDocument
            printDocument.HeaderHeight = 30
            printDocument.FooterHeight = 20
            printDocument.HeaderPrintStyleInfo.Text = "Teatro Logging List"
            printDocument.FooterPrintStyleInfo.Text = "Printed: " & CStr(Date.Now)
            printDocument.DocumentName = "Logging List"
            printDocument.HeaderPrintStyleInfo.TextColor = Color.Black
            printDocument.HeaderPrintStyleInfo.Font.Bold = True
            printDocument.HeaderPrintStyleInfo.Font.Size = 15
            printDocument.DefaultPageSettings.Margins.Left = 50
            printDocument.DefaultPageSettings.Margins.Right = 50
            printDocument.DefaultPageSettings.Margins.Top = 25
            printDocument.DefaultPageSettings.Margins.Bottom = 25
            printDocument.HeaderPrintStyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
            printDocument.FooterPrintStyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
            ' Preview and print dialog share one document, so the dialog prints what the preview
            ' showed.
            printPreviewDialog1.ShowDialog()
            Dim printDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog()
            printDialog.Document = printDocument
            printDialog.AllowCurrentPage = True
            printDialog.AllowPrintToFile = False
            printDialog.AllowSelection = False
            printDialog.AllowSomePages = True
            printDialog.PrinterSettings.MinimumPage = 1
            printDialog.PrinterSettings.FromPage = 1
            result = printDialog.ShowDialog()
            ' Exit Try skips only the Print call. The restore code after End Try still runs.
            If (result = DialogResult.Cancel) Then
                Exit Try
            End If
            printDocument.Print()
        Catch ex As Exception
            'Catching the exception if any during the printing.
            If UILanguage = "english" Then
                MessageBox.Show("Error while printing: " & ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                MessageBox.Show("Fehler während des Druckens: " & ex.ToString(), "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
        ' Data cells return to the grid's own background, undoing the white used for printing.
        For i = 1 To MainForm.SfGridLogging.RowCount
            MainForm.SfGridLogging.Item(i, ArtistColumn).BackColor = MainForm.SfGridLogging.BackColor
            MainForm.SfGridLogging.Item(i, TitleColumn).BackColor = MainForm.SfGridLogging.BackColor
            MainForm.SfGridLogging.Item(i, DateColumn).BackColor = MainForm.SfGridLogging.BackColor
            MainForm.SfGridLogging.Item(i, TimeColumn).BackColor = MainForm.SfGridLogging.BackColor
            MainForm.SfGridLogging.Item(i, LengthColumn).BackColor = MainForm.SfGridLogging.BackColor
            MainForm.SfGridLogging.Item(i, NotesColumn).BackColor = MainForm.SfGridLogging.BackColor
        Next
        MainForm.SfGridLogging.Cols.Hidden(NumberColumn) = False
        MainForm.SfGridLogging.EndUpdate()
    End Sub

#End Region

#Region "Logging On/Off"

    ''' <summary>
    ''' The menu item's checked state is the switch that Create_Log_Entry reads. The tab caption is
    ''' updated to match.
    ''' </summary>
    Public Sub LoggingOn()
        MainForm.mnuEnableLogging.Checked = True
        SetLoggingTabText()

    End Sub
    Public Sub LoggingOff()
        MainForm.mnuEnableLogging.Checked = False
        SetLoggingTabText()

    End Sub
#End Region

#Region "SetLoggingTabText"
    ''' <summary>
    ''' The caption is "Logging" when logging is off. While active it adds a marker in the UI
    ''' language.
    ''' </summary>
    Public Sub SetLoggingTabText()
        If MainForm.mnuEnableLogging.Checked Then
            If UILanguage = "english" Then
                MainForm.tabLeft.TabPages("TabLogging").Text = "Logging (active)"
            Else
                MainForm.tabLeft.TabPages("TabLogging").Text = "Logging (aktiviert)"
            End If
        Else
            If UILanguage = "english" Then
                MainForm.tabLeft.TabPages("TabLogging").Text = "Logging"
            Else
                MainForm.tabLeft.TabPages("TabLogging").Text = "Logging"
            End If
        End If
    End Sub
#End Region

#Region "Set Up Logging Grid"

    ''' <summary>
    ''' Writes the header captions into row 0 in the UI language. Then it highlights row 1 as the
    ''' starting selection.
    ''' </summary>
    Public Sub Set_Up_Logging_Grid()
        SystemMessages.AddSystemMessage("Initializing Logging...", "System")
        If UILanguage = "english" Then
            With MainForm
                .SfGridLogging(0, NumberColumn).Text = "No."
                .SfGridLogging(0, ArtistColumn).Text = "Artist"
                .SfGridLogging(0, TitleColumn).Text = "Titel"
                .SfGridLogging(0, DateColumn).Text = "Date"
                .SfGridLogging(0, TimeColumn).Text = "Time"
                .SfGridLogging(0, LengthColumn).Text = "Length"
                .SfGridLogging(0, NotesColumn).Text = "Notes"
            End With
        Else
            With MainForm
                .SfGridLogging(0, NumberColumn).Text = "Nr."
                .SfGridLogging(0, ArtistColumn).Text = "Künstler"
                .SfGridLogging(0, TitleColumn).Text = "Songtitel"
                .SfGridLogging(0, DateColumn).Text = "Datum"
                .SfGridLogging(0, TimeColumn).Text = "Zeit"
                .SfGridLogging(0, LengthColumn).Text = "Länge"
                .SfGridLogging(0, NotesColumn).Text = "Notizen"
            End With
        End If
        ' Row 1 is highlighted at startup, so the first Insert_Row or Remove_Row acts on it.
        Select_Log_Row_Header(1, 0)
    End Sub

#End Region

#Region "Select Log Row Header"

    ''' <summary>
    ''' Moves the row-header highlight: the previous row's number cell goes back to normal colours
    ''' and the given row's number cell is highlighted. A row of zero or less is ignored. The col
    ''' parameter is not used.
    ''' </summary>
    Public Sub Select_Log_Row_Header(ByVal row As Integer, col As Integer)
        If row > 0 Then
            MainForm.SfGridLogging.Item(Log_previous_row_selection, NumberColumn).BackColor = T4_GrayBlue
            MainForm.SfGridLogging.Item(Log_previous_row_selection, NumberColumn).TextColor = Color.Black
            MainForm.SfGridLogging.Item(row, NumberColumn).BackColor = Color.SlateGray
            MainForm.SfGridLogging.Item(row, NumberColumn).TextColor = Color.White
            Log_previous_row_selection = row
            Log_current_row_selection = row
            ' Also resets the background of column 0 at SfGrid_Previous_Row_Selection in the other
            ' grid, SfGrid.
            MainForm.SfGrid.Item(SfGrid_Previous_Row_Selection, 0).BackColor = T4_GrayBlue
        End If
    End Sub

#End Region

End Module
