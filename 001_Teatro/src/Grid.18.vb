' Loads a saved channel grid layout from a text file and applies it to ChannelGrid: column order,
' visibility and widths, then the grid height and the number of frozen columns.
' Open_ChannelLayout_Dialog lets the user pick a file. Open_ChannelGridView reads the file's
' header line and hands the file to the loader for that format version, and the loader reads the
' remaining lines in a fixed order. The loaders report failure through the shared LayoutLoadFailed
' flag, which the dispatcher checks before remembering the file in LoadedLayoutFile. Messages are
' in English when UILanguage is "english" and in German for any other value.
Partial Module Grid

#Region "Channel Layout"
    ''' <summary>
    ''' Cleared before each dispatch and set from Err.Number in a loader's error handler; when True,
    ''' Open_ChannelGridView returns before updating LoadedLayoutFile.
    ''' </summary>
    Private LayoutLoadFailed As Boolean
    Public Sub Open_ChannelLayout_Dialog()
        MainForm.OpenFileDialog1.InitialDirectory = ChannelLayoutDirectory
        MainForm.OpenFileDialog1.FileName = ""
        MainForm.OpenFileDialog1.CheckFileExists = True
        MainForm.OpenFileDialog1.CheckPathExists = True
        MainForm.OpenFileDialog1.AddExtension = True
        MainForm.OpenFileDialog1.DefaultExt = "tvw"
        If UILanguage = "english" Then
            MainForm.OpenFileDialog1.Title = "Open Channel Layout File..."
            MainForm.OpenFileDialog1.Filter = "Channel Layout Files (*.tvw)|*.tvw|All files (*.*)|*.*"
        Else
            MainForm.OpenFileDialog1.Title = "Kanal Ansicht Datei öffnen..."
            MainForm.OpenFileDialog1.Filter = "Kanal Layout Dateien (*.tvw)|*.tvw|Alle Dateien (*.*)|*.*"
        End If
        ' FilterIndex counts from 1, so this preselects the *.tvw entry of the filter.
        MainForm.OpenFileDialog1.FilterIndex = 1

        If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Open_ChannelGridView(MainForm.OpenFileDialog1.FileName)
        End If
    End Sub
    ''' <summary>
    ''' The header line decides which loader runs; an unrecognised header shows an error and returns
    ''' before any loader touches the grid.
    ''' </summary>
    Public Sub Open_ChannelGridView(filename As String)
        Dim Fileformat As String = ""

        Fileformat = ReadFileformat(filename)
        LayoutLoadFailed = False

        Select Case Fileformat
            Case "{Teatro Channel Layout Fileformat 4.1}"
                Open_ChannelGridView_Format_4_1(filename)
            Case "{Teatro Channel Layout Fileformat 4.2}"
                Open_ChannelGridView_Format_4_2(filename)
            Case "{Teatro ChannelGrid Layout Fileformat 4.3}"
                Open_ChannelGridView_Format_4_3(filename)
            Case "{Teatro ChannelGrid Layout Fileformat 4.4}"
                Open_ChannelGridView_Format_4_4(filename)
            Case "{Teatro ChannelGrid Layout Fileformat 4.5}"
                Open_ChannelGridView_Format_4_5(filename)
            Case "{Teatro ChannelGrid Layout Fileformat 4.6}"
                Open_ChannelGridView_Format_4_6(filename)
            Case "{Teatro ChannelGrid Layout Fileformat 4.7}"
                Open_ChannelGridView_Format_4_7(filename)
            Case Else
                ''ERROR
                If UILanguage = "english" Then
                    MessageBox.Show("Unknown File format!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Unbekanntes Dateiformat!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
        End Select

        'Daten eintragen
        If LayoutLoadFailed Then Exit Sub
        ' Reached only when the loader reported no error, so a file that failed to load is not
        ' recorded as the current layout.
        LoadedLayoutFile = filename
    End Sub
    Public Sub Open_ChannelGridView_Format_4_0(filename As String)

    End Sub
    ''' <summary>
    ''' Format 4.1 stores, after the header, groups of three lines (column name, visibility, width),
    ''' ended by a "~" line or by running out of grid columns, then the height, an info line and the
    ''' frozen column count. Positions start at 1, so the grid's first column stays where it is.
    ''' </summary>
    Public Sub Open_ChannelGridView_Format_4_1(filename As String)
        Dim sr As System.IO.StreamReader
        Dim fs As System.IO.FileStream
        Dim templine As String = ""
        ' A column name the grid lacks or a value that does not convert raises an error that jumps
        ' to ErrorHandler, which still closes the file and ends the grid update.
        On Error GoTo ErrorHandler

        fs = New System.IO.FileStream(filename, System.IO.FileMode.Open, IO.FileAccess.Read)
        sr = New System.IO.StreamReader(fs)

        'Skip File Version
        sr.ReadLine()

        ChannelGrid.BeginUpdate()

        'Load Cols
        For i As Integer = 1 To ChannelGrid.Cols.Count - 1
            templine = sr.ReadLine
            ' The "~" marker ends the list early and takes the place of the info line, which is
            ' why the jump lands past that skip.
            If templine = "~" Then GoTo ReadNext
            ChannelGrid.Cols.Item(templine).Move(i)
            ' These companion columns are never listed in the file: each is placed right after its
            ' parent, shown with a fixed width, and i is advanced so the next listed column does
            ' not take its slot. Example: "Sound" read at i = 3 goes to 3, Soundlist to 4, and
            ' Next moves i to 5.
            If templine = "Sound" Then
                i += 1
                ChannelGrid.Cols.Item("Soundlist").Move(i)
                ChannelGrid.Cols.Item("Soundlist").Visible = True
                ChannelGrid.Cols.Item("Soundlist").Width = 250
            End If
            If templine = "Midi Out Channel" Then
                i += 1
                ChannelGrid.Cols.Item("MIDI").Move(i)
                ChannelGrid.Cols.Item("MIDI").Visible = True
                ChannelGrid.Cols.Item("MIDI").Width = 45
            End If
            If templine = "GPIO Out" Then
                i += 1
                ChannelGrid.Cols.Item("GPIO").Move(i)
                ChannelGrid.Cols.Item("GPIO").Visible = True
                ChannelGrid.Cols.Item("GPIO").Width = 45
            End If
            If templine = "MTC Stop" Then
                i += 1
                ChannelGrid.Cols.Item("MTC").Move(i)
                ChannelGrid.Cols.Item("MTC").Visible = True
                ChannelGrid.Cols.Item("MTC").Width = 45
            End If
            ' Visibility and width apply to the listed column, not its companion; text such as
            ' "True" converts to Boolean, while a non-numeric width raises an error.
            Dim Vis As Boolean = sr.ReadLine
            ChannelGrid.Cols.Item(templine).Visible = Vis
            Dim width As Integer = sr.ReadLine
            ChannelGrid.Cols.Item(templine).Width = width
        Next

        'Skip Info
        sr.ReadLine()

' Both ends of the column list meet here: after a "~" line, or after the info line that follows a
' list that filled every grid column.
ReadNext:
        'Height
        Set_GridHeight(CInt(sr.ReadLine))

        'Skip Info
        sr.ReadLine()

        'Frozen Columns
        ChannelGridFrozenColumns = CByte(sr.ReadLine)
        ' CByte raises an error for counts outside 0 to 255, which sends the load to the handler
        ' before anything is frozen.
        FreezeColums(ChannelGridFrozenColumns)
        ' Keeps the menu check marks in step with the count just applied.
        MainMenus.Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)

' Reached by falling through on success as well as by the error jump, so only Err.Number tells the
' two paths apart.
ErrorHandler:
        LayoutLoadFailed = (Err.Number <> 0)
        ' sr and fs are still Nothing when opening the file failed, hence the checks before
        ' closing.
        If sr IsNot Nothing Then sr.Close()
        If fs IsNot Nothing Then fs.Close()
        If fs IsNot Nothing Then fs.Dispose()

        ' Runs on both paths, so the grid is redrawn even after a partial load in which some
        ' columns have already moved.
        ChannelGrid.EndUpdate()
        If LayoutLoadFailed Then Show_ChannelLayout_LoadError()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same line layout and steps as format 4.1, except that column positions start at 0, so the
    ''' grid's first column is also placed from the file.
    ''' </summary>
    Public Sub Open_ChannelGridView_Format_4_2(filename As String)
        Dim sr As System.IO.StreamReader
        Dim fs As System.IO.FileStream
        Dim templine As String = ""
        On Error GoTo ErrorHandler

        fs = New System.IO.FileStream(filename, System.IO.FileMode.Open, IO.FileAccess.Read)
        sr = New System.IO.StreamReader(fs)

        'Skip File Version
        sr.ReadLine()

        ChannelGrid.BeginUpdate()

        'Load Cols
        For i As Integer = 0 To ChannelGrid.Cols.Count - 1
            templine = sr.ReadLine
            If templine = "~" Then GoTo ReadNext
            ChannelGrid.Cols.Item(templine).Move(i)
            If templine = "Sound" Then
                i += 1
                ChannelGrid.Cols.Item("Soundlist").Move(i)
                ChannelGrid.Cols.Item("Soundlist").Visible = True
                ChannelGrid.Cols.Item("Soundlist").Width = 250
            End If
            If templine = "Midi Out Channel" Then
                i += 1
                ChannelGrid.Cols.Item("MIDI").Move(i)
                ChannelGrid.Cols.Item("MIDI").Visible = True
                ChannelGrid.Cols.Item("MIDI").Width = 45
            End If
            If templine = "GPIO Out" Then
                i += 1
                ChannelGrid.Cols.Item("GPIO").Move(i)
                ChannelGrid.Cols.Item("GPIO").Visible = True
                ChannelGrid.Cols.Item("GPIO").Width = 45
            End If
            If templine = "MTC Stop" Then
                i += 1
                ChannelGrid.Cols.Item("MTC").Move(i)
                ChannelGrid.Cols.Item("MTC").Visible = True
                ChannelGrid.Cols.Item("MTC").Width = 45
            End If
            Dim Vis As Boolean = sr.ReadLine
            ChannelGrid.Cols.Item(templine).Visible = Vis
            Dim width As Integer = sr.ReadLine
            ChannelGrid.Cols.Item(templine).Width = width
        Next

        'Skip Info
        sr.ReadLine()

ReadNext:
        'Height
        Set_GridHeight(CInt(sr.ReadLine))

        'Skip Info
        sr.ReadLine()

        'Frozen Columns
        ChannelGridFrozenColumns = CByte(sr.ReadLine)
        FreezeColums(ChannelGridFrozenColumns)
        MainMenus.Menu_FreezeColumns_SetChecks(ChannelGridFrozenColumns)

ErrorHandler:
        LayoutLoadFailed = (Err.Number <> 0)
        If sr IsNot Nothing Then sr.Close()
        If fs IsNot Nothing Then fs.Close()
        If fs IsNot Nothing Then fs.Dispose()

        ChannelGrid.EndUpdate()
        If LayoutLoadFailed Then Show_ChannelLayout_LoadError()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Called from the loaders' handlers when LayoutLoadFailed is True; the language rule matches
    ''' the one in the open dialog.
    ''' </summary>
    Private Sub Show_ChannelLayout_LoadError()
        If UILanguage = "english" Then
            MessageBox.Show("Error while loading the channel layout file!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler beim Laden der Kanal Layout Datei!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region
End Module
