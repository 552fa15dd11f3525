' Collects the media files used by the loaded presets into a list and writes them, together with
' the loaded playlist, into a new ZIP archive or into a folder. In restore mode it lists a ZIP
' archive, extracts it into a chosen folder and can rewrite the playlist's paths to that folder.
' Load decides the mode from whether the backup menu is visible. lstFilelist is the shared state:
' ListFiles and AddFiles fill it, RemoveDuplicates and CheckOnlineFiles clean and mark it, the
' writers read it, and missing entries carry a ' (?)' suffix that the draw handler paints red.
' Each long operation sets ArchiveRestoreInProgress, locks the form, shows ArchiveProgress and
' polls ArchivingCancel, and the closing handler refuses to close while that flag is set.
Imports Teatro.Main
Imports Teatro.File_ReadWrite

Imports C1.C1Zip
Imports System.IO

Public Class Archive
    ''' <summary>
    ''' Path of the archive last opened by ListArchive; it stays empty until a listing succeeds, and
    ''' mnuStartRestore refuses to restore while it is empty.
    ''' </summary>
    Dim SelectedRestoreArchive As String
    ''' <summary>
    ''' Restore target chosen in mnuStartRestore; ConformFilesInPlaylist puts it directly in front
    ''' of file names, so it must end with a directory separator.
    ''' </summary>
    Dim SelectedRestoreFolder As String
    ''' <summary>
    ''' Set while zip creation, folder copy, restore, archive test, listing or path conforming runs;
    ''' Archive_FormClosing cancels closing while it is True, so each of those routines clears it
    ''' again on its normal and error exits.
    ''' </summary>
    Public ArchiveRestoreInProgress As Boolean = False
    ''' <summary>
    ''' RemoveDuplicates never resets this count, so it adds up over the load-time pass and every
    ''' later add for the life of the form.
    ''' </summary>
    Dim duplicatecounter As Integer = 0
    ''' <summary>
    ''' Number of entries CheckOnlineFiles marked as missing; both ListFiles and CheckOnlineFiles
    ''' reset it to zero.
    ''' </summary>
    Dim files_not_found As Integer = 0

    ' File menu
    '-----------
    Private Sub Archive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the dialog over MainForm; the / operator yields Double and the assignment
        ' converts the result back to Integer.
        Me.Top = MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2)
        Me.Left = MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2)

        stbStatus.Text = ""
        SelectedRestoreArchive = ""

        ' if on backup mode
        If mnuBackup.Visible = True Then

            ' Backup mode is the one where mnuBackup is visible; in that mode the file list is
            ' built at once, behind a wait message.
            If UILanguage = "english" Then Message.lblMessage.Text = "Preparing file list - please wait ..."
            If UILanguage = "deutsch" Then Message.lblMessage.Text = "Erzeuge Dateiliste - bitte warten ..."
            Message.Show()
            ' Refresh makes the message paint before the blocking list work starts, because no
            ' window messages are processed until Message.Close.
            Message.Refresh()

            ' store present preset in memory
            Keep_Preset(SelectedPreset, True)

            ' list files ...
            ListFiles()

            ' and remove duplicates ....
            RemoveDuplicates()

            ' check which files are not available
            CheckOnlineFiles()

            Message.Close()

            If UILanguage = "english" Then
                ' The item count is taken after duplicate removal, and the missing count equals
                ' the number of entries that now end in ' (?)'.
                stbStatus.Text = "Files listed: " & lstFilelist.Items.Count & " | Duplicates removed: " & duplicatecounter.ToString & " | Files not found: " & files_not_found.ToString
            Else
                stbStatus.Text = "Dateien aufgelistet: " & lstFilelist.Items.Count & " | Duplikate entfernt: " & duplicatecounter.ToString & " | Dateien nicht gefunden: " & files_not_found.ToString
            End If
        End If

        ' set current path to the drive of the program files folder
        My.Computer.FileSystem.CurrentDirectory = Path.GetPathRoot(My.Computer.FileSystem.SpecialDirectories.ProgramFiles)

        ' The current directory has just been set to the root of the drive that holds Program
        ' Files, and every dialog here starts from it. The always-on-top choice is read from the
        ' current user's registry as the text 'True' or 'False' and converted implicitly; it is
        ' False when the value is absent.
        chkAlwaysOnTop.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "ArchiveAlwaysOnTop", False)

        Me.TopMost = chkAlwaysOnTop.Checked()

    End Sub

    ''' <summary>
    ''' The archive loops keep the UI alive with DoEvents, so a close request can arrive in the
    ''' middle of one; it is cancelled here while the flag is set.
    ''' </summary>
    Private Sub Archive_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ArchiveRestoreInProgress = True Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills or clears the tooltips of the menus and the context menu. With state True, German text
    ''' is used only when UILanguage is 'deutsch' and English for any other value, whereas the
    ''' message boxes test for 'english'.
    ''' </summary>
    Sub Set_Archive_Tooltips(ByVal state As Boolean)
        ' Sets the tooltips in archive dialog depending on settings
        If state = True Then
            If UILanguage = "deutsch" Then
                mnuAddFilesToList.ToolTipText = "Öffnet eine Dateiauswahl, um der Archivierungsliste" & vbNewLine & _
                                                "eine weitere Datei hinzuzufügen."
                mnuRemoveFilesFromList.ToolTipText = "Entfernt den aktuell gewählten Eintrag aus der Archivierungsliste."
                mnuFindReplaceFile.ToolTipText = "Öffnet eine Dateiauswahl, um eine fehlende Datei zu lokalisieren," & vbNewLine & _
                                                 "oder einen Eintrag in der Archivierungsliste zu ersetzen."
                mnuBackupToFolder.ToolTipText = "Der Archivierungsvorgang schreibt alle Dateien in einen Ordner. "
                mnuBackupToZipFile.ToolTipText = "Der Archivierungsvorgang schreibt alle Dateien in eine komprimierte ZIP Datei."
                mnuTestZIPArchive.ToolTipText = "Überprüft ein neu erzeugtes ZIP Archiv auf Fehler."
                mnuIgnoreMissingFiles.ToolTipText = "Beim schreiben des Archivs werden fehlende Dateien ignoriert."
                mnuCloseBackup.ToolTipText = "Schliesst diesen Dialog."
                mnuOpenZIPArchive.ToolTipText = "Öffnet ein bereits existierendes ZIP Archiv zur Anzeige in der Dateiliste."
                mnuStartRestore.ToolTipText = "Startet den eigentlichen Wiederherstellungsvorgang."
                mnuConformPathsInPlaylist.ToolTipText = "Alle Pfadinformationen in der Playlist werden so angepasst," & vbNewLine & _
                                                        "dass sie auf den aktuellen Pfad/Ordner zeigen."
                mnuCloseRestore.ToolTipText = "Schliesst diesen Dialog."
                ctxRemoveFileFromList.ToolTipText = "Entfernt den aktuell gewählten Eintrag aus der Archivierungsliste."
                ctxFindReplaceFile.ToolTipText = "Öffnet eine Dateiauswahl, um eine fehlende Datei zu lokalisieren," & vbNewLine & _
                                                 "oder einen Eintrag in der Archivierungsliste zu ersetzen."
            Else
                mnuAddFilesToList.ToolTipText = "Opens a filebrowser for adding a file to the backup list."
                mnuRemoveFilesFromList.ToolTipText = "Removes the currently selected file entry from the list."
                mnuFindReplaceFile.ToolTipText = "Opens a filebrowser for locating a missing file" & vbNewLine & _
                                                  "or replacing a file entry in the backup list."
                mnuBackupToFolder.ToolTipText = "The backup process will write all files to a folder."
                mnuBackupToZipFile.ToolTipText = "The backup process will write all files to a ZIP compressed file."
                mnuTestZIPArchive.ToolTipText = "This will test a newly created ZIP archive file for errors."
                mnuIgnoreMissingFiles.ToolTipText = "Ignore missing files while creating the backup."
                mnuCloseBackup.ToolTipText = "Close this dialog."
                mnuOpenZIPArchive.ToolTipText = "Opens an existing ZIP archive file for restore."
                mnuStartRestore.ToolTipText = "Starts the actual restore process."
                mnuConformPathsInPlaylist.ToolTipText = "This will change all path information included in the Playlist," & vbNewLine & _
                                                        "to point to the new restore path/folder location."
                mnuCloseRestore.ToolTipText = "Closes this dialog."
                ctxRemoveFileFromList.ToolTipText = "Removes the currently selected file entry from the list."
                ctxFindReplaceFile.ToolTipText = "Opens a filebrowser for locating a missing file" & vbNewLine & _
                                                 "or replacing a file entry in the backup list."
            End If
        Else
            ' With tooltips switched off, every text is emptied, including the context-menu items.
            mnuAddFilesToList.ToolTipText = ""
            mnuRemoveFilesFromList.ToolTipText = ""
            mnuFindReplaceFile.ToolTipText = ""
            mnuBackupToFolder.ToolTipText = ""
            mnuBackupToZipFile.ToolTipText = ""
            mnuTestZIPArchive.ToolTipText = ""
            mnuIgnoreMissingFiles.ToolTipText = ""
            mnuCloseBackup.ToolTipText = ""
            mnuOpenZIPArchive.ToolTipText = ""
            mnuStartRestore.ToolTipText = ""
            mnuConformPathsInPlaylist.ToolTipText = ""
            mnuCloseRestore.ToolTipText = ""
            ctxRemoveFileFromList.ToolTipText = ""
            ctxFindReplaceFile.ToolTipText = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the choice at once and stores it as the string form of the Boolean, the same value
    ''' Archive_Load reads back.
    ''' </summary>
    Private Sub chkAlwaysOnTop_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        Me.TopMost = chkAlwaysOnTop.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "ArchiveAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))
    End Sub

    ''' <summary>
    ''' Disables only the form's direct children; nested controls follow their parent's Enabled
    ''' state. ArchiveProgress is a separate form, so its own controls stay usable while this form
    ''' is locked.
    ''' </summary>
    Public Sub DisableAllElements()
        Dim ctl As Control

        For Each ctl In Me.Controls
            ctl.Enabled = False
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Counterpart of DisableAllElements, called at the end of each long operation; it enables
    ''' every direct child, whatever its state was before.
    ''' </summary>
    Public Sub EnableAllElements()
        Dim ctl As Control

        For Each ctl In Me.Controls
            ctl.Enabled = True
        Next
        Me.Refresh()
    End Sub

    ' File operations
    '----------------------

    Private Sub mnuAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFilesToList.Click
        ' New entries may repeat existing ones, so the duplicate pass runs again straight after
        ' the add.
        AddFiles()
        RemoveDuplicates()
    End Sub

    Private Sub mnuRemoveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveFilesFromList.Click, ctxRemoveFileFromList.Click
        ' Any error ends the handler silently at the Err label.
        On Error GoTo Err

        ' removes files from BACKUP list
        If lstFilelist.SelectedIndex = -1 Then
            Exit Sub
        Else
            ' SelectedIndex gives the lowest selected entry, so each pass removes one selected
            ' entry until no selection remains; a multi-selection is removed one item at a time.
            Do
                lstFilelist.Items.RemoveAt(lstFilelist.SelectedIndex)
            Loop Until lstFilelist.SelectedIndex = -1
        End If

Err:
    End Sub

    Private Sub mnuFindReplaceFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindReplaceFile.Click, ctxFindReplaceFile.Click
        On Error GoTo Err

        Dim tmp As String = ""

        ' replaces or finds a single file
        If lstFilelist.SelectedItems.Count > 1 Then
            ' Replacing needs exactly one target, so a multi-selection is rejected before the
            ' check for an empty selection.
            If UILanguage = "english" Then
                MessageBox.Show("Please select only one list entry" & vbNewLine & "for this function!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Bitte wählen Sie nur einen einzelnen" & vbNewLine & "Listeneintrag für diese Funktion!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If
        If lstFilelist.SelectedIndex = -1 Then
            If UILanguage = "english" Then
                MessageBox.Show("Please select a list entry first!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Bitte wählen Sie zuerst einen Eintrag in der Liste!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        Else
            ' The ' (?)' marker from CheckOnlineFiles is stripped, and ReplaceFile uses the plain
            ' path only to open its dialog in that file's folder with the name preselected.
            tmp = RemoveTextFromString(CStr(lstFilelist.Items(lstFilelist.SelectedIndex)), " (?)")
            ReplaceFile(tmp)
        End If

Err:
    End Sub

    Private Sub mnuBackupToZipFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackupToZipFile.Click
        ' check for files here
        If lstFilelist.Items.Count = 0 Then
            If UILanguage = "english" Then
                MessageBox.Show("No files for archiving in the list!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Keine Dateien zum Archivieren in der Liste!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        ' SaveZipDialog returns an empty string on cancel, and then nothing is created; the
        ' empty-list check above keeps CreateZipFile's progress step finite.
        Dim SaveFileName As String = SaveZipDialog()
        If SaveFileName <> "" Then CreateZipFile(SaveFileName)
    End Sub

    Private Sub mnuBackupToFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackupToFolder.Click
        ' check for files here
        If lstFilelist.Items.Count = 0 Then
            If UILanguage = "english" Then
                MessageBox.Show("No files for archiving in the list!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Keine Dateien zum Archivieren in der Liste!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        FolderDialog.ShowNewFolderButton = True
        ' The folder browser opens at the process current directory, which each successful dialog
        ' here moves to the folder just used.
        FolderDialog.SelectedPath = My.Computer.FileSystem.CurrentDirectory

        If UILanguage = "english" Then
            FolderDialog.Description = "Select folder for archiving files..."
        Else
            FolderDialog.Description = "Ordner zum Archivieren von Dateien auswählen..."
        End If

        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' BackupToFolder appends bare file names to the path it receives, so that path must
            ' end with a separator; the current directory moves only after the copy has finished.
            BackupToFolder(ReturnProperPath(FolderDialog.SelectedPath))
            My.Computer.FileSystem.CurrentDirectory = FolderDialog.SelectedPath  ' set new current directory
        End If
    End Sub

    Private Sub mnuOpenZIPArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenZIPArchive.Click
        Dim ZipFile As String = ""
        ' An empty string means the dialog was cancelled; otherwise the archive is listed and
        ' remembered as the restore source.
        ZipFile = OpenZipDialog()
        If ZipFile <> "" Then ListArchive(ZipFile)
    End Sub

    Private Sub mnuTestZIPArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTestZIPArchive.Click
        Dim ZipFile As String = ""
        ZipFile = OpenZipDialog()
        ' Testing opens the chosen file on its own and leaves SelectedRestoreArchive unchanged.
        If ZipFile <> "" Then TestArchive(ZipFile)
    End Sub

    Private Sub mnuStartRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartRestore.Click
        ' Check Selection
        If SelectedRestoreArchive = "" Then
            ' SelectedRestoreArchive is set only by a successful ListArchive, so an archive must
            ' be opened before a restore can start.
            If UILanguage = "english" Then
                MessageBox.Show("No ZIP archive selected for restore!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Es wurde noch kein ZIP Archiv ausgewählt!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        FolderDialog.ShowNewFolderButton = True
        FolderDialog.SelectedPath = My.Computer.FileSystem.CurrentDirectory

        If UILanguage = "english" Then
            FolderDialog.Description = "Select folder for restoring of files..."
        Else
            FolderDialog.Description = "Ordner zum Wiederherstellen von Dateien auswählen..."
        End If

        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Kept in the field because ConformFilesInPlaylist reads it after the extraction.
            SelectedRestoreFolder = ReturnProperPath(FolderDialog.SelectedPath)
            ' The extraction ends, whether it completes, is cancelled or stops on an error, before
            ' the playlist step below runs, so a cancelled restore still reaches that step.
            RestoreToFolder(SelectedRestoreFolder)
            My.Computer.FileSystem.CurrentDirectory = FolderDialog.SelectedPath  ' set new current directory
        Else
            Exit Sub
        End If

        ' Try to load Playlist in folder if conform path is selected
        If mnuConformPathsInPlaylist.Checked = True Then    ' if menu Checked is true
            ' lblPlaylistName holds the name of the '.tea' entry set by ListArchive, which is
            ' where extraction placed the playlist. With an empty label the path is the folder
            ' itself, FileExists returns False, and nothing is conformed.
            If My.Computer.FileSystem.FileExists(SelectedRestoreFolder & lblPlaylistName.Text) = True Then
                ' load it
                ReadPlaylist(SelectedRestoreFolder & lblPlaylistName.Text)
                ConformFilesInPlaylist()
                SavePlaylist(SelectedRestoreFolder & lblPlaylistName.Text)
            End If
        End If
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseBackup.Click
        Me.Close()
    End Sub

    Private Sub mnuCloseRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseRestore.Click
        Me.Close()
    End Sub

    ' *************************
    ' Subs for adding files to the listbox
    ' *************************

    Private Sub ListFiles()

        Dim i As Integer
        Dim j As Short
        Dim k As Integer

        ' Presets are read from 1 up to the number of entries in MainForm.lstPresets, so Preset is
        ' indexed from 1 here.
        Dim presetindex As Integer = MainForm.lstPresets.Items.Count

        files_not_found = 0

        ' Owner drawing lets lstFilelist_DrawItem paint missing entries in red. The context menu
        ' is set back here because ListArchive replaces it with an empty one.
        lstFilelist.DrawMode = DrawMode.OwnerDrawFixed
        lstFilelist.ItemHeight = lstFilelist.Font.Height
        lstFilelist.ContextMenuStrip = ContextMenuStrip1

        lstFilelist.Items.Clear()   ' clean up listbox
        lblPlaylistName.Text = ""

        ' Preset loop
        For i = 1 To presetindex

            ' Track/Channel loop
            For j = 1 To 64

                ' we can query each channel to see if there are any files present 

                If Preset(i).ChannelFileListCount(j) > 0 Then
                    ' Every channel from 1 to 64 of every preset is scanned. Empty paths and paths
                    ' containing '>' are skipped, and the rest are added in preset, channel and
                    ' entry order, duplicates included.
                    For k = 0 To Preset(i).ChannelFileListCount(j) - 1
                        If Preset(i).ChannelFileList_FilePath(j, k) <> "" Then
                            If Preset(i).ChannelFileList_FilePath(j, k).Contains(">") = False Then
                                lstFilelist.Items.Add(Preset(i).ChannelFileList_FilePath(j, k))
                            End If
                        End If
                    Next
                End If

            Next

        Next

        lstFilelist.Refresh()
        If lstFilelist.Items.Count <= 0 Then
            If UILanguage = "english" Then stbStatus.Text = "No files exist for archiving!" Else stbStatus.Text = "Keine Dateien zum Archivieren vorhanden!"
        Else
            ' Selecting the last entry scrolls it into view. When files are present, the loaded
            ' playlist path becomes the playlist to archive; with no playlist loaded, only the
            ' sounds are archived.
            lstFilelist.SelectedIndex = lstFilelist.Items.Count - 1

            ' now check if a playlist is loaded
            If LoadedPlaylistFile <> "" Then
                lblPlaylistName.Text = LoadedPlaylistFile
            Else
                If UILanguage = "english" Then MessageBox.Show("No Playlist info found, only Sounds will be archived!", "Archive Info", MessageBoxButtons.OK, MessageBoxIcon.Information) Else MessageBox.Show("Es wurde keine Playlist Information gefunden, es werden nur Sounds archiviert!", "Archiv Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes later repeats of each entry by exact string comparison and keeps the first
    ''' occurrence. A For loop's upper bound is fixed when the loop starts, so top is tracked by
    ''' hand and checked with Exit For, and j steps back after a removal so the item that moved into
    ''' slot j is compared too. Example: [a, b, a, a] with top 3: at j=2 an a is removed (top 2, j
    ''' back to 1), at j=2 the next a is removed (top 1), then 2 &gt; top exits, leaving [a, b] and
    ''' adding 2 to duplicatecounter.
    ''' </summary>
    Private Sub RemoveDuplicates()
        Dim filename As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim top As Integer = lstFilelist.Items.Count - 1

        ' An error ends the pass silently and keeps whatever removals were already made.
        On Error GoTo Err

        If lstFilelist.Items.Count <= 0 Then Exit Sub
        For i = 0 To top
            If i > top Then Exit For
            filename = lstFilelist.Items(i)
            For j = i + 1 To top
                If j > top Then Exit For
                If CStr(lstFilelist.Items(j)) = filename Then
                    lstFilelist.Items.RemoveAt(j)
                    top = top - 1
                    duplicatecounter += 1
                    j = j - 1
                End If
            Next
        Next
        ' Selection moves to the last entry once the pass is done.
        lstFilelist.SelectedIndex = lstFilelist.Items.Count - 1

Err:
    End Sub

    ''' <summary>
    ''' Appends ' (?)' to each entry whose path does not exist on disk. The marker changes the
    ''' stored text, so the writers later find such an entry missing as well, and mnuFindReplaceFile
    ''' strips it before offering a replacement.
    ''' </summary>
    Private Sub CheckOnlineFiles()
        Dim filename As String
        Dim i As Integer

        files_not_found = 0

        For i = 0 To lstFilelist.Items.Count - 1
            filename = lstFilelist.Items(i).ToString
            If System.IO.File.Exists(filename) = False Then
                lstFilelist.Items(i) = filename & " (?)"
                files_not_found += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for the ZIP file to create and returns its full path, or an empty string on cancel. On
    ''' success the process current directory moves to the chosen file's folder, so the next dialog
    ''' opens there.
    ''' </summary>
    Function SaveZipDialog() As String

        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.CurrentDirectory
        SaveFileDialog.FileName = ""
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.AddExtension = True
        SaveFileDialog.DefaultExt = "zip"

        If UILanguage = "english" Then SaveFileDialog.Title = "Create ZIP Archive..." Else SaveFileDialog.Title = "ZIP Archiv erzeugen..."
        If UILanguage = "english" Then
            SaveFileDialog.Filter = "Archive Files (*.zip)|*.zip|All files (*.*)|*.*"
        Else
            SaveFileDialog.Filter = "Archivdateien (*.zip)|*.zip|All files (*.*)|*.*"
        End If

        SaveFileDialog.FilterIndex = 1

        ' The dialog call sits between VisualStyler_CommonDialogs(False) and
        ' VisualStyler_CommonDialogs(True), and the True call runs whatever the dialog returns.
        VisualStyler_CommonDialogs(False)
        Dim result As Windows.Forms.DialogResult = SaveFileDialog.ShowDialog
        VisualStyler_CommonDialogs(True)
        If result <> Windows.Forms.DialogResult.OK Then
            Return ""
        Else
            My.Computer.FileSystem.CurrentDirectory = ExtractPathname(SaveFileDialog.FileName)
            Return SaveFileDialog.FileName
        End If

    End Function

    ''' <summary>
    ''' Same pattern as SaveZipDialog, for an existing archive; CheckFileExists makes the dialog
    ''' itself reject names that do not exist.
    ''' </summary>
    Function OpenZipDialog() As String
        Dim SelectedFileName As String = ""

        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.CurrentDirectory
        OpenFileDialog.FileName = ""            ' will zwingend auf "" stehen, sonst kommt es zu Fehlern!
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = "zip"

        If UILanguage = "english" Then OpenFileDialog.Title = "Open ZIP Archive..." Else OpenFileDialog.Title = "ZIP Archiv öffnen..."
        If UILanguage = "english" Then
            OpenFileDialog.Filter = "ZIP Files (*.zip)|*.zip|All files (*.*)|*.*"
        Else
            OpenFileDialog.Filter = "ZIP Dateien (*.zip)|*.zip|Alle Dateien (*.*)|*.*"
        End If

        OpenFileDialog.FilterIndex = 1

        VisualStyler_CommonDialogs(False)
        Dim result As Windows.Forms.DialogResult = OpenFileDialog.ShowDialog
        VisualStyler_CommonDialogs(True)
        If result <> Windows.Forms.DialogResult.OK Then
            Return ""
        Else
            SelectedFileName = OpenFileDialog.FileName

            My.Computer.FileSystem.CurrentDirectory = ExtractPathname(SelectedFileName) ' set current directory from selected file
            Return SelectedFileName
        End If
    End Function

    ''' <summary>
    ''' Adds one or more user-picked files to lstFilelist. Any name ending in '.tea' is rejected
    ''' with a message, because the single playlist is carried separately in lblPlaylistName; that
    ''' match is case-sensitive.
    ''' </summary>
    Sub AddFiles()

        Dim filenames As String = ""

        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.CurrentDirectory
        OpenFileDialog.FileName = ""            ' will zwingend auf "" stehen, sonst kommt es zu Fehlern!
        OpenFileDialog.CheckPathExists = True
        ' OpenFileDialog is shared: Multiselect stays True after this, ReplaceFile sets it back to
        ' False, and OpenZipDialog leaves it as it is.
        OpenFileDialog.Multiselect = True

        If UILanguage = "english" Then OpenFileDialog.Title = "Add files..." Else OpenFileDialog.Title = "Dateien hinzufügen..."

        If UILanguage = "english" Then
            OpenFileDialog.Filter = "All files (*.*)|*.*"
        Else
            OpenFileDialog.Filter = "Alle Dateien (*.*)|*.*"
        End If

        OpenFileDialog.FilterIndex = 1

        VisualStyler_CommonDialogs(False)
        Dim result As Windows.Forms.DialogResult = OpenFileDialog.ShowDialog
        VisualStyler_CommonDialogs(True)
        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        For Each filenames In OpenFileDialog.FileNames
            If filenames.EndsWith(".tea") = False Then
                lstFilelist.Items.Add(filenames)
            Else
                If UILanguage = "english" Then
                    MessageBox.Show("An Archive can only contain one single Playlist!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Ein Archiv darf jeweils nur eine einzige Playlist enthalten!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Next

        ' Clears any earlier multi-selection so that only the last entry ends up selected.
        lstFilelist.ClearSelected()
        lstFilelist.SelectedIndex = lstFilelist.Items.Count - 1

        ' After the loop, filenames holds the last picked path, and that path's folder becomes the
        ' new current directory.
        My.Computer.FileSystem.CurrentDirectory = ExtractPathname(filenames)    ' set current directory from selected file
    End Sub

    ''' <summary>
    ''' Opens the file dialog in the folder of the given path with its name preselected, and on OK
    ''' overwrites the currently selected entry with the picked path; the caller has already made
    ''' sure exactly one entry is selected.
    ''' </summary>
    Private Sub ReplaceFile(ByVal filename As String)

        OpenFileDialog.InitialDirectory = ExtractPathname(filename)
        OpenFileDialog.FileName = ExtractFilename(filename, True)
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.Multiselect = False

        If UILanguage = "english" Then OpenFileDialog.Title = "Replace file..." Else OpenFileDialog.Title = "Datei ersetzen..."

        If UILanguage = "english" Then
            OpenFileDialog.Filter = "All files (*.*)|*.*"
        Else
            OpenFileDialog.Filter = "Alle Dateien (*.*)|*.*"
        End If

        OpenFileDialog.FilterIndex = 1
        VisualStyler_CommonDialogs(False)
        Dim result As Windows.Forms.DialogResult = OpenFileDialog.ShowDialog
        VisualStyler_CommonDialogs(True)
        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' The new path replaces the whole entry, so any ' (?)' marker disappears with the old
        ' text.
        lstFilelist.Items(lstFilelist.SelectedIndex) = OpenFileDialog.FileName

    End Sub

    ''' <summary>
    ''' Writes every existing list entry, then the playlist, into a new ZIP file. IncrementStep
    ''' spreads the progress bar over the list: with 4 entries it is 25, so the bar shows 0, 25, 50
    ''' and 75 before each file and 100 after the loop. A cancel, a missing file without the ignore
    ''' option, or a failed add jumps to CloseZip, which closes the archive and unlocks the form
    ''' without updating the status text.
    ''' </summary>
    Public Sub CreateZipFile(ByVal filename As String)
        Dim z As New C1.C1Zip.C1ZipFile
        Dim i As Integer
        Dim f As String
        Dim IncrementStep As Double
        Dim playlistcount As Short

        IncrementStep = 100 / lstFilelist.Items.Count

        ' create the zip file
        ArchiveRestoreInProgress = True
        Try
            ' If creation fails, the in-progress flag is cleared before leaving, because this exit
            ' does not pass through CloseZip.
            z.Create(filename)
        Catch
            If UILanguage = "english" Then MessageBox.Show("Error while creating ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Fehler beim erzeugen des ZIP Archivs!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ArchiveRestoreInProgress = False
            Exit Sub
        End Try
        z.CompressionLevel = CompressionLevelEnum.DefaultCompression

        ' The Progress
        ArchivingCancel = False

        ' ArchivingCancel is reset before the loop and checked once per file; Application.DoEvents
        ' lets pending UI events, such as input to the progress window, run between files.
        DisableAllElements()

        ArchiveProgress.pbar1.Value = 0
        ArchiveProgress.Show()
        Application.DoEvents()

        ' add files to zip file
        For i = 0 To lstFilelist.Items.Count - 1
            If ArchivingCancel = True Then GoTo CloseZip

            f = lstFilelist.Items(i)
            ArchiveProgress.pbar1.Value = CInt(IncrementStep * i)

            If UILanguage = "english" Then
                ArchiveProgress.lblArchivingFile.Text = "Archiving: " & ExtractFilename(f, True)
            Else
                ArchiveProgress.lblArchivingFile.Text = "Archiviere: " & ExtractFilename(f, True)
            End If

            Application.DoEvents()

            ' An entry marked ' (?)' never exists under its marked name, so it also takes this
            ' branch.
            If System.IO.File.Exists(f) = False Then
                ' file does not exist, so we either create an error report, or just jump to the next file
                If mnuIgnoreMissingFiles.Checked = True Then
                    ' With the ignore option the file is skipped without a message. Without it,
                    ' the run stops at the first missing file and the partly filled archive is
                    ' closed as it is.
                    Continue For
                Else
                    If UILanguage = "english" Then
                        MessageBox.Show("The file " & f & " does not exist!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Datei " & f & " ist nicht vorhanden!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    GoTo CloseZip
                End If
            Else
                ' file exists
                Try
                    z.Entries.Add(f)
                Catch
                    If UILanguage = "english" Then
                        MessageBox.Show("Error while adding the file " & f & " to ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Fehler beim hinzufügen der Datei " & f & " zum ZIP Archiv!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    GoTo CloseZip
                End Try
            End If
        Next
        ' Reached only after the loop has handled every entry without a jump.
        ArchiveProgress.pbar1.Value = 100

        ' Add playlist file if there is one
        If lblPlaylistName.Text <> "" Then
            ' Here playlistcount is 1 when a playlist file is written, so the reported total includes
            ' it.
            playlistcount = 1
            Try
                ' The playlist path comes from LoadedPlaylistFile through ListFiles; a failure
                ' here also jumps to CloseZip and skips the status text.
                z.Entries.Add(lblPlaylistName.Text)
            Catch
                If UILanguage = "english" Then
                    MessageBox.Show("Error while adding the file " & lblPlaylistName.Text & " to ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Fehler beim hinzufügen der Datei " & lblPlaylistName.Text & " zum ZIP Archiv!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                GoTo CloseZip
            End Try
        Else
            playlistcount = 0
        End If

        If UILanguage = "english" Then
            stbStatus.Text = (lstFilelist.Items.Count + playlistcount) & " files written to archive file!"
        Else
            stbStatus.Text = (lstFilelist.Items.Count + playlistcount) & " Dateien in Archivdatei geschrieben!"
        End If

        ' close the zip file
CloseZip:
        ' Every GoTo and the normal end meet here, so the archive is closed and the form unlocked
        ' on each of those paths.
        z.Close()
        ArchiveProgress.Close()
        ArchiveRestoreInProgress = False

        EnableAllElements()
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Copies every existing list entry, then the playlist, into foldername, which must end with a
    ''' directory separator because targets are built by appending the bare file name. CopyFile
    ''' overwrites existing targets, so two entries with the same file name from different folders
    ''' leave only the later copy. Cancel and error handling follow CreateZipFile, with
    ''' CloseProgress in place of CloseZip.
    ''' </summary>
    Public Sub BackupToFolder(ByVal foldername As String)
        Dim i As Integer
        Dim f As String = ""
        ' Computed in the declaration, so an empty list would make it infinity; the menu handler
        ' rejects an empty list before calling.
        Dim IncrementStep As Double = 100 / lstFilelist.Items.Count
        Dim playlistcount As Short

        ArchiveRestoreInProgress = True

        ' The Progress
        ArchivingCancel = False

        DisableAllElements()

        ArchiveProgress.pbar1.Value = 0
        ArchiveProgress.Show()
        Application.DoEvents()

        For i = 0 To lstFilelist.Items.Count - 1
            If ArchivingCancel = True Then GoTo CloseProgress
            f = lstFilelist.Items(i)
            ArchiveProgress.pbar1.Value = CInt(IncrementStep * i)

            If UILanguage = "english" Then
                ArchiveProgress.lblArchivingFile.Text = "Archiving: " & ExtractFilename(f, True)
            Else
                ArchiveProgress.lblArchivingFile.Text = "Archiviere: " & ExtractFilename(f, True)
            End If

            Application.DoEvents()

            ' check if the file exists
            If System.IO.File.Exists(f) = False Then
                ' file does not exist, so we either create an error report, or just jump to the next file
                If mnuIgnoreMissingFiles.Checked = True Then
                    Continue For
                Else
                    If UILanguage = "english" Then
                        MessageBox.Show("The file " & f & " does not exist!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Datei " & f & " ist nicht vorhanden!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    GoTo CloseProgress
                End If
            End If

            Try
                ' The third argument allows overwriting a file of the same name already in the
                ' folder.
                My.Computer.FileSystem.CopyFile(f, foldername & ExtractFilename(f, True), True)
            Catch
                If UILanguage = "english" Then
                    MessageBox.Show("Error while copying the file " & f & " to the folder!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Fehler beim kopieren der Datei " & f & " in den Ordner!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                GoTo CloseProgress
            End Try
        Next
        ArchiveProgress.pbar1.Value = 100

        ' Add playlist file if there is one
        If lblPlaylistName.Text <> "" Then
            playlistcount = 1
            Try
                My.Computer.FileSystem.CopyFile(lblPlaylistName.Text, foldername & ExtractFilename(lblPlaylistName.Text, True), True)
            Catch
                If UILanguage = "english" Then
                    MessageBox.Show("Error while copying the file " & lblPlaylistName.Text & " to the folder!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Fehler beim kopieren der Datei " & lblPlaylistName.Text & " in den Ordner!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                GoTo CloseProgress
            End Try
        Else
            playlistcount = 0
        End If

        If UILanguage = "english" Then
            stbStatus.Text = (lstFilelist.Items.Count + playlistcount) & " files copied to folder!"
        Else
            stbStatus.Text = (lstFilelist.Items.Count + playlistcount) & " Dateien in Ordner kopiert!"
        End If

' Unlike CloseZip, nothing needs closing here except the progress window.
CloseProgress:
        ArchiveProgress.Close()
        ArchiveRestoreInProgress = False

        EnableAllElements()
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Extracts each entry of SelectedRestoreArchive into foldername, using the entry's stored name
    ''' as the path below that folder. The counter is incremented before the bar is set, so with 5
    ''' entries the step is 20 and the bar shows 20, 40, 60, 80 and 100. A cancel or the first
    ''' extraction error stops the loop; the archive is then closed, the form is unlocked, and the
    ''' entries already extracted stay on disk.
    ''' </summary>
    Public Sub RestoreToFolder(ByVal foldername As String)
        Dim z As New C1.C1Zip.C1ZipFile
        Dim ze As C1.C1Zip.C1ZipEntry
        Dim IncrementStep As Double

        ArchiveRestoreInProgress = True

        ' The Progress
        ArchivingCancel = False

        Try
            ' The source is the archive listed last, not a path passed in.
            z.Open(SelectedRestoreArchive)
        Catch
            If UILanguage = "english" Then MessageBox.Show("Error while opening ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Fehler beim öffnen des ZIP Archivs", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ArchiveRestoreInProgress = False
            Exit Sub
        End Try

        ' An archive with no entries gives an infinite step, but then the loop body never runs.
        IncrementStep = 100 / z.Entries.Count

        DisableAllElements()

        ArchiveProgress.pbar1.Value = 0
        ArchiveProgress.Show()
        Application.DoEvents()

        Dim i As Integer = 0
        For Each ze In z.Entries
            If ArchivingCancel = True Then Exit For

            i += 1
            ArchiveProgress.pbar1.Value = CInt(IncrementStep * i)

            If UILanguage = "english" Then
                ArchiveProgress.lblArchivingFile.Text = "Restoring: " & ze.FileName
            Else
                ArchiveProgress.lblArchivingFile.Text = "Wiederherstellung: " & ze.FileName
            End If

            Application.DoEvents()

            ' Entries whose resolved target lies outside foldername are skipped without a message.
            ' Example: with 'C:\Restore\' and entry '..\a.wav', the target resolves to 'C:\a.wav',
            ' which does not start with 'C:\Restore\'.
            If Not IsInsideFolder(foldername, foldername & ze.FileName) Then Continue For

            Try
                ' An extraction error stops the whole restore rather than just skipping this
                ' entry.
                z.Entries.Extract(ze.FileName, foldername & ze.FileName)
            Catch
                If UILanguage = "english" Then
                    MessageBox.Show("Error while restoring the file " & ze.FileName & " from ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Fehler beim wiederherstellen der Datei " & ze.FileName & " aus dem ZIP Archiv!", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit For
            End Try
        Next
        z.Close()
        ArchiveRestoreInProgress = False
        ArchiveProgress.Close()
        EnableAllElements()

    End Sub

    ''' <summary>
    ''' Resolves both paths to absolute form and tests whether target lies below foldername. A
    ''' separator is added to the base so that 'C:\Data' does not count as containing
    ''' 'C:\DataX\file', and the comparison ignores case. An empty foldername stands for the current
    ''' directory, and any exception from resolving the paths, such as one raised by invalid
    ''' characters, returns False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal foldername As String, ByVal target As String) As Boolean
        Try
            Dim baseFull As String = Path.GetFullPath(If(foldername = "", ".", foldername))
            If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseFull &= Path.DirectorySeparatorChar
            Return Path.GetFullPath(target).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills lstFilelist with the entry names of a ZIP archive and puts a '.tea' entry's name into
    ''' lblPlaylistName instead; with several such entries the last one wins. The list gets an empty
    ''' context menu, so the remove and replace actions of the backup list are not offered here. The
    ''' list is cleared before the open attempt, so a failed open leaves it empty while the earlier
    ''' archive stays selected for restore.
    ''' </summary>
    Public Sub ListArchive(ByVal filename As String)
        Dim z As New C1.C1Zip.C1ZipFile
        Dim ze As C1.C1Zip.C1ZipEntry
        Dim ctx As New ContextMenuStrip
        ArchiveRestoreInProgress = True
        lstFilelist.ContextMenuStrip = ctx
        lstFilelist.Items.Clear()   ' clean up listbox
        lblPlaylistName.Text = ""
        stbStatus.Text = ""

        Try
            z.Open(filename)
        Catch
            If UILanguage = "english" Then MessageBox.Show("Error while opening ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Fehler beim öffnen des ZIP Archivs", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ArchiveRestoreInProgress = False
            Exit Sub
        End Try

        For Each ze In z.Entries
            If ze.FileName.EndsWith(".tea") = False Then
                lstFilelist.Items.Add(ze.FileName)
            Else
                lblPlaylistName.Text = ze.FileName
            End If
        Next

        If lstFilelist.Items.Count > 0 Then lstFilelist.SelectedIndex = 0

        SelectedRestoreArchive = filename

        z.Close()
        ArchiveRestoreInProgress = False
    End Sub

    ' *************************
    ' Subs for restore
    ' *************************
    Public Sub ReadPlaylist(ByVal FileName As String)
        ' Loads every line of the playlist file into lstConformList and replaces its earlier
        ' content. OpenOrCreate creates an empty file if the path is missing, which gives an empty
        ' list. On any error, each stream that was opened is closed and ReportError records the
        ' location.
        Dim file As System.IO.FileStream
        Dim reader As System.IO.StreamReader

        On Error GoTo err

        file = New System.IO.FileStream(FileName, IO.FileMode.OpenOrCreate)
        reader = New System.IO.StreamReader(file)

        ' add items from playlist; a playlist has thousands of lines, so the list is laid out once
        lstConformList.Items.Clear()
        lstConformList.BeginUpdate()
        While (reader.EndOfStream = False)
            lstConformList.Items.Add(reader.ReadLine())
        End While
        lstConformList.EndUpdate()

        'close the reader
        reader.Close()
        file.Close()

        Exit Sub
err:

        If reader IsNot Nothing Then reader.Close()
        If file IsNot Nothing Then file.Close()

        ReportError("Archive:ReadPlaylist")
    End Sub

    ''' <summary>
    ''' For each file name in lstFilelist, every playlist line that contains the name anywhere is
    ''' replaced as a whole by SelectedRestoreFolder followed by the name. Example: with folder
    ''' 'D:\Show\' and entry 'kick.wav', the line 'C:\Old\kick.wav' becomes 'D:\Show\kick.wav'. The
    ''' work grows with files times lines, and Wait(100) is called once per file.
    ''' </summary>
    Public Sub ConformFilesInPlaylist()
        ' Change all files in the Playlist to point to the new restore location (SelectedRestoreFolder)

        Dim i As Integer
        Dim j As Integer
        Dim f As String
        Dim line As String
        ' Progress uses i + 1, so the bar reaches 100 on the last file; with an empty list the
        ' step is infinity and the loop does not run.
        Dim IncrementStep As Double = 100 / lstFilelist.Items.Count

        ArchiveRestoreInProgress = True

        ' The Progress
        DisableAllElements()

        ArchiveProgress.pbar1.Value = 0
        ArchiveProgress.btnCancel.Visible = False ' We cannot cancel here!
        ArchiveProgress.Show()
        Application.DoEvents()

        For i = 0 To lstFilelist.Items.Count - 1    ' For each file in Archive list...
            f = lstFilelist.Items(i)    ' get this file
            ArchiveProgress.pbar1.Value = CInt(IncrementStep * (i + 1))

            If UILanguage = "english" Then
                ArchiveProgress.lblArchivingFile.Text = "Replacing filepath info: " & f
            Else
                ArchiveProgress.lblArchivingFile.Text = "Ersetze Pfadinfo: " & f
            End If

            Application.DoEvents()

            For j = 0 To lstConformList.Items.Count - 1   ' for each line in the Playlist...
                line = lstConformList.Items(j)
                ' search if the filename is in there
                If line.Contains(f) Then
                    ' The whole line is replaced, not just the matching part, so any other text on
                    ' that line is dropped.
                    lstConformList.Items(j) = SelectedRestoreFolder & f ' then replace this line with the new filepath+filename
                End If
            Next
            Wait(100)
        Next

        ArchiveProgress.Close()

        ArchiveRestoreInProgress = False
        ' The cancel button is shared with the other operations, so it is shown again before the
        ' form is unlocked.
        ArchiveProgress.btnCancel.Visible = True ' We allow cancel again 
        EnableAllElements()
    End Sub

    ''' <summary>
    ''' Writes lstConformList back to filename, one line per entry, and handles errors the same way
    ''' ReadPlaylist does.
    ''' </summary>
    Public Sub SavePlaylist(ByVal filename As String)
        Dim file As System.IO.FileStream
        Dim writer As System.IO.StreamWriter
        Dim i As Integer

        On Error GoTo err

        ' if, for whatever reason, the file already exists, delete it first
        If My.Computer.FileSystem.FileExists(filename) = True Then My.Computer.FileSystem.DeleteFile(filename)

        ' FileMode.OpenOrCreate does not truncate an existing file, so the delete above is what
        ' stops a longer old file from leaving trailing bytes after the new content.
        file = New System.IO.FileStream(filename, IO.FileMode.OpenOrCreate)
        writer = New System.IO.StreamWriter(file)

        For i = 0 To lstConformList.Items.Count - 1
            writer.WriteLine(lstConformList.Items(i))
        Next

        'close the file
        writer.Close()
        file.Close()

        Exit Sub
err:

        If writer IsNot Nothing Then writer.Close()
        If file IsNot Nothing Then file.Close()

        ReportError("Archive:SavePlaylist")

    End Sub

    ''' <summary>
    ''' Checks the CRC32 of each entry of the chosen archive and stops at the first failure with a
    ''' message naming that entry. The success message appears only when the loop completes without
    ''' a cancel or a failure; that path then also falls through CloseArchive, so the archive is
    ''' closed and the form unlocked on each of these paths.
    ''' </summary>
    Public Sub TestArchive(ByVal filename As String)
        Dim z As New C1.C1Zip.C1ZipFile
        Dim ze As C1.C1Zip.C1ZipEntry
        Dim IncrementStep As Double

        ArchiveRestoreInProgress = True

        ' The Progress
        ArchivingCancel = False

        Try
            z.Open(filename)
        Catch
            If UILanguage = "english" Then MessageBox.Show("Error while opening ZIP Archive!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Fehler beim öffnen des ZIP Archivs", "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ArchiveRestoreInProgress = False
            Exit Sub
        End Try

        ' Zero entries give an infinite step, but the loop body then never runs and the success
        ' message follows.
        IncrementStep = 100 / z.Entries.Count

        ' start with disable all elements, so nobody accidently cancels the count
        DisableAllElements()

        ArchiveProgress.pbar1.Value = 0
        ArchiveProgress.Show()
        Application.DoEvents()

        Dim i As Integer = 0
        For Each ze In z.Entries
            If ArchivingCancel = True Then GoTo CloseArchive

            i += 1
            ArchiveProgress.pbar1.Value = CInt(IncrementStep * i)

            If UILanguage = "english" Then
                ArchiveProgress.lblArchivingFile.Text = "Testing: " & ze.FileName
            Else
                ArchiveProgress.lblArchivingFile.Text = "Überprüfe: " & ze.FileName
            End If

            Application.DoEvents()

            ' Check for errors
            If ze.CheckCRC32 = False Then
                If UILanguage = "english" Then
                    MessageBox.Show("Entry: " & ze.FileName & " has errors!", "Archive Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Eintrag: " & ze.FileName & " ist fehlerhaft!", "Archiv Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                GoTo CloseArchive
            End If
        Next

        ArchiveProgress.Close()

        If UILanguage = "english" Then
            MessageBox.Show("No Errors found in ZIP Archive!", "Archive Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Keine Fehler im ZIP Archiv gefunden!", "Archiv Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

CloseArchive:
        z.Close()
        ArchiveRestoreInProgress = False

        ArchiveProgress.Close()

        EnableAllElements()
    End Sub

    ''' <summary>
    ''' Paints each entry as text clipped to its bounds. An entry containing '(?)' is drawn in red
    ''' with a font that CreateFont builds from the item's font and that is disposed right after
    ''' drawing; the other entries are drawn in black with the item's font. An index of -1 is
    ''' ignored, and any drawing error ends the handler silently.
    ''' </summary>
    Private Sub lstFilelist_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstFilelist.DrawItem
        Dim strValue As String
        Dim myFont As System.Drawing.Font

        On Error GoTo Err

        If lstFilelist.Items.Count < 0 Then Exit Sub
        If e.Index = -1 Then Exit Sub

        strValue = lstFilelist.Items(e.Index).ToString

        ' The background is drawn first so that a selected entry gets its selection colour before
        ' the text is painted over it.
        e.DrawBackground()
        ' Perform owner drawing
        If strValue.Contains("(?)") = True Then
            myFont = Teatro.Main.CreateFont(e.Font.Name, e.Font.Size, e.Font.Bold, True, e.Font.Strikeout, False)
            e.Graphics.DrawString(lstFilelist.Items(e.Index).ToString(), myFont, Brushes.Red, e.Bounds)
            myFont.Dispose()
        Else
            e.Graphics.DrawString(lstFilelist.Items(e.Index).ToString(), e.Font, Brushes.Black, e.Bounds)
        End If

        e.DrawFocusRectangle()

        Exit Sub
Err:
    End Sub

End Class
