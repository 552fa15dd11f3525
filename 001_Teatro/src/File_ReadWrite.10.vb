Imports System.IO
Imports System.Data.OleDb
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grid.GridToExcelConverter

Partial Module File_ReadWrite
	'***************************************************************************************************************************************
	' SfGrid
	'***************************************************************************************************************************************
	''' <summary>
	''' Saves the SfGrid visible to hidden state. The Non-Relevant columns will be overwritten first and always hidden.
	''' </summary>
	''' <remarks>This prevent the need to hide the columns prior or after the save action.</remarks>
	Public Sub SfGrid_Save_Tracksheet_Hide_Columns()
		' Only Info, Sound and Length stay visible, so the saved tracksheet holds just these three
		' columns. Nothing here restores the other columns afterwards.
		MainForm.SfGrid.Cols.Hidden(SfG_Info) = False
		MainForm.SfGrid.Cols.Hidden(SfG_Sound) = False
		MainForm.SfGrid.Cols.Hidden(SfG_Length) = False
		MainForm.SfGrid.Cols.Hidden(SfG_Key) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Status) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Progress) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Level) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Playbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Pausebutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Stopbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Rewindbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Forwardbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Previousbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Nextbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Previewbutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Cuebutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Soundlist) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Filebutton) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Time) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Countdown) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Restart) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Loop) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Pause) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Hold) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Jump) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Auto) = True
		MainForm.SfGrid.Cols.Hidden(SfG_RangeStart) = True
		MainForm.SfGrid.Cols.Hidden(SfG_RangeEnd) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Range) = True
		MainForm.SfGrid.Cols.Hidden(SfG_FadeIn) = True
		MainForm.SfGrid.Cols.Hidden(SfG_FadeOut) = True
		MainForm.SfGrid.Cols.Hidden(SfG_FadeInCurve) = True
		MainForm.SfGrid.Cols.Hidden(SfG_FadeOutCurve) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Fades) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Output) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Surround) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Volume) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Pan) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Varispeed) = True
		MainForm.SfGrid.Cols.Hidden(SfG_PlayGroup) = True
		MainForm.SfGrid.Cols.Hidden(SfG_StopGroup) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MidiIn) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MidiInChannel) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MidiOut) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MidiOutChannel) = True
		MainForm.SfGrid.Cols.Hidden(SfG_Midi) = True
		MainForm.SfGrid.Cols.Hidden(SfG_GPIOIn) = True
		MainForm.SfGrid.Cols.Hidden(SfG_GPIOOut) = True
		MainForm.SfGrid.Cols.Hidden(SfG_GPIO) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MTCStart) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MTCStop) = True
		MainForm.SfGrid.Cols.Hidden(SfG_MTC) = True
	End Sub
	'***************************************************************************************************************************************
	' Create Default Folders
	'***************************************************************************************************************************************
	''' <summary>
	''' Creates 'Common Documents' folder if not yet present
	''' </summary>
	Public Sub Create_CommonDocumentsFolder()
		SystemMessages.AddSystemMessage("Creating Common Documents Folder...", "System")
		Dim CommonDocumentsFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
		' Mono has no Public Documents folder and answers "": its folder for all users stands in.
		If CommonDocumentsFolder = "" Then CommonDocumentsFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
		If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder) = True Then
			'Create Teatro common documents path
			If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5") = False Then
				' CreateDirectory also creates the missing "TELLAVO Software" parent in the same
				' call.
				My.Computer.FileSystem.CreateDirectory(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5")
			End If
			' The path variable is only set after the folder is confirmed to exist, so it stays
			' unchanged when creation did not take effect.
			If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5") = True Then
				UsersCommonDocumentsBribeRixTeatro5Folder = CommonDocumentsFolder & "\TELLAVO Software\Teatro 5"
			Else
				MessageBox.Show("Could not create " & CommonDocumentsFolder & "\TELLAVO Software\Teatro 5' Folder!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Else
			MessageBox.Show(CommonDocumentsFolder & " folder does not exist!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
	End Sub
	''' <summary>
	''' Creates 'My Documents' folder if not yet present
	''' </summary>
	Public Sub Create_MyDocumentsFolder()
		SystemMessages.AddSystemMessage("Creating My Documents Folder...", "System")
		Dim MyDocumentsFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
		If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder) = True Then
			'Create Teatro my documents path
			If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5") = False Then
				My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5")
			End If
			If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5") = True Then
				UsersMyDocumentsFolder = MyDocumentsFolder & "\TELLAVO Software\Teatro 5"
			Else
				MessageBox.Show("Could not create " & MyDocumentsFolder & "\TELLAVO Software\Teatro 5' Folder!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Else
			MessageBox.Show(MyDocumentsFolder & " folder does not exist!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
	End Sub
	''' <summary>
	''' Only creates the shared folders; unlike Create_CommonDocumentsFolder it sets no path
	''' variable and creates no Error Logs folder.
	''' </summary>
	Public Sub Create_CommonDocumentsDefaultFolders()
		SystemMessages.AddSystemMessage("Creating Common Documents Default Folders...", "System")
		Dim CommonDocumentsFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
		' Mono has no Public Documents folder and answers "": its folder for all users stands in.
		If CommonDocumentsFolder = "" Then CommonDocumentsFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
		If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder) = True Then
			'Create Teatro common documents default folders
			If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5") = False Then
				My.Computer.FileSystem.CreateDirectory(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5")
			End If
			If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5") = True Then
				If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists") = False Then
					My.Computer.FileSystem.CreateDirectory(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists")
				End If
				If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles") = False Then
					My.Computer.FileSystem.CreateDirectory(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles")
				End If
				If My.Computer.FileSystem.DirectoryExists(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts") = False Then
					My.Computer.FileSystem.CreateDirectory(CommonDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts")
				End If
			Else
				MessageBox.Show("Could not create default folders in: " & CommonDocumentsFolder & "\TELLAVO Software\Teatro 5' folder!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Else
			MessageBox.Show(CommonDocumentsFolder & " folder does not exist!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
	End Sub
	''' <summary>
	''' If not yet present creates Teatro folders in 'My Documents' folder
	''' </summary>
	Public Sub Create_MyDocumentsDefaultFolders()
		SystemMessages.AddSystemMessage("Creating My Documents Default Folders...", "System")
		Dim MyDocumentsFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
		'Set default folders to MyDocuments folder as default fallback
		UsersMyPlaylistsFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
		UsersMyLogfilesFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
		UsersMyChannelLayoutsFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
		If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder) = True Then
			'Create Teatro my documents default folders
			If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5") = False Then
				My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5")
			End If
			If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5") = True Then
				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists") = False Then
					My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists")
				End If
				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists") = True Then
					UsersMyPlaylistsFolder = MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Playlists"
				End If

				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles") = False Then
					My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles")
				End If
				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles") = True Then
					UsersMyLogfilesFolder = MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Logfiles"
				End If

				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts") = False Then
					My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts")
				End If
				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts") = True Then
					UsersMyChannelLayoutsFolder = MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Channel Layouts"
				End If

				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Error Logs") = False Then
					My.Computer.FileSystem.CreateDirectory(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Error Logs")
				End If
				' UsersMyErrorLogsFolder has no fallback above. It is only assigned when this
				' folder exists and otherwise keeps its previous value.
				If My.Computer.FileSystem.DirectoryExists(MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Error Logs") = True Then
					UsersMyErrorLogsFolder = MyDocumentsFolder & "\TELLAVO Software\Teatro 5\Error Logs"
				End If
			Else
				MessageBox.Show("Could not create default folders in: " & MyDocumentsFolder & "\TELLAVO Software\Teatro 5 folder!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Else
			MessageBox.Show(MyDocumentsFolder & " folder does not exist!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
	End Sub
	'***************************************************************************************************************************************
	' Find & Read File / Directory
	'***************************************************************************************************************************************
	''' <summary>
	''' Shows the open file dialog and returns the absolute path (filename) or an empty string when failed.
	''' </summary>
	''' <param name="path">The initial path.</param>
	''' <param name="filetype">The filetype.</param>
	''' <returns>The absolute path (filename) or an empty string when failed.</returns>
	''' <remarks>String.Empty</remarks>
	Public Function GetFilename(path As String, filetype As String) As String
		OpenFileDialog.InitialDirectory = path
		' Cleared so a name chosen in an earlier call is not preselected in the shared dialog.
		OpenFileDialog.FileName = ""
		' Any UILanguage other than "english" gets the German texts.
		If UILanguage = "english" Then
			OpenFileDialog.Title = "Select file..."
			' Filter pairs are "description|pattern". For filetype "*.wav" this gives "Filetype
			' (*.wav)|*.wav|All files (*.*)|*.*".
			OpenFileDialog.Filter = "Filetype (" & filetype & ")|" & filetype & "|All files (*.*)|*.*"
		Else
			OpenFileDialog.Title = "Datei auswählen..."
			OpenFileDialog.Filter = "Filetyp (" & filetype & ")|" & filetype & "|All files (*.*)|*.*"
		End If
		OpenFileDialog.Multiselect = False
		VisualStyler_CommonDialogs(False)
		Dim TmpDlgRes As DialogResult = OpenFileDialog.ShowDialog()
		' Called again whatever the dialog result, because ShowDialog returns before the result is
		' checked.
		VisualStyler_CommonDialogs(True)
		If TmpDlgRes = System.Windows.Forms.DialogResult.OK Then
			Return OpenFileDialog.FileName
		Else
			' Cancel and any other non-OK result both return String.Empty, so callers must test
			' for an empty string.
			Return String.Empty
		End If
	End Function
	'***************************************************************************************************************************************
	' File Singles: Find & Delete / Extract Pathname & Filename / Add Path & Filename / Proper Path
	'***************************************************************************************************************************************
	''' <summary>
	''' Delete file silently.
	''' </summary>
	''' <param name="filename">The absolute path (filename).</param>
	''' <param name="silent">When true no messagebox will be shown. Otherwise an errormessage is displayed.</param>
	''' <returns>Returns True when success, otherwise False.</returns>
	''' <remarks>Returns False when failed. Returns True when the file is already deleted or does not exist.</remarks>
	Public Function DeleteFile(filename As String, silent As Boolean) As Boolean
		' A missing file counts as success, so callers can use this before writing a new file in
		' its place.
		If File.Exists(filename) = False Then
			Return True
		Else
			Try
				File.Delete(filename)
				Return True
			Catch ex As Exception
				If silent = False Then
					If UILanguage = "english" Then
						MessageBox.Show("The file " & filename & vbNewLine & "could not be deleted or overwritten!" & vbNewLine & vbNewLine & "The system returned the error:" & vbNewLine & ex.Message, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Else
						MessageBox.Show("Die Datei " & filename & vbNewLine & "konnte nicht gelöscht oder überschrieben werden!" & vbNewLine & vbNewLine & "Das System meldete den Fehler:" & vbNewLine & ex.Message, "Dateifehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
					End If
				End If
				' The exception is not rethrown, so the Boolean is the only failure signal when
				' silent is True.
				Return False
			End Try
		End If
	End Function
	''' <summary>
	''' Extracts the filename (with or without filetype) from the absolute path.
	''' </summary>
	''' <param name="filepath">The absolute path (filename.filetype).</param>
	''' <param name="addfiletype">When True returns the filename with filetype, otherwise returns the filename.</param>
	''' <returns>The filename, an empty string when no path or filetype is found, or the fullpath when extraction fails.</returns>
	Public Function ExtractFilename(filepath As String, addfiletype As Boolean) As String
		' "-" is treated the same as an empty entry.
		If filepath = "" Then
			Return ""
		ElseIf filepath = "-" Then
			Return ""
		ElseIf filepath.IndexOfAny({"\"c, "/"c}) = -1 Then ' No path found
			Return ""
		ElseIf filepath.Contains(".") = False Then
			Return ""
		Else
			Try
				' Example: "C:\Sounds\intro.wav" gives "intro", or "intro.wav" when addfiletype is
				' True.
				Dim TmpSplitSound As String = filepath.Substring(filepath.LastIndexOfAny({"\"c, "/"c}) + 1)
				Dim TmpSplitFilename As String = TmpSplitSound.Substring(0, TmpSplitSound.LastIndexOf("."c))
				If addfiletype = True Then ' (Add / Remove filetype)
					Return TmpSplitFilename & filepath.Substring(filepath.LastIndexOf("."c), filepath.Length - filepath.LastIndexOf("."c))
				Else
					Return TmpSplitFilename
				End If
			Catch ex As Exception
				' Callers can get back the unchanged input here, not only a name or an empty
				' string.
				Return filepath
			End Try
		End If
	End Function
	''' <summary>
	''' Extracts the pathname (without filename and filetype) from the given absolute path.
	''' </summary>
	''' <param name="fullpath">The absolute path (filename.filetype).</param>
	''' <returns>Returns the path with its ending separator ('\' or '/').</returns>
	Public Function ExtractPathname(fullpath As String) As String
		If fullpath = "" Then
			Return System.String.Empty
		Else
			' Example: "C:\Sounds\intro.wav" gives "C:\Sounds\", "/home/show/intro.wav" gives
			' "/home/show/". Without any separator, LastIndexOfAny is -1, Substring(0, 0) applies
			' and the result is "".
			Dim backslash As Integer = fullpath.LastIndexOfAny({"\"c, "/"c})
			Return fullpath.Substring(0, backslash + 1)
		End If
	End Function
	''' <summary>
	''' Returns the path if last char is a backslash else adds a backslash to the path.
	''' </summary>
	''' <param name="Path">The absolute path.</param>
	''' <returns>Returns the path ending with backslash "\".</returns>
	Public Function ReturnProperPath(Path As String) As String
		If Path <> "" Then
			' Example: "C:\Sounds" gives "C:\Sounds\", and "C:\Sounds\" is returned unchanged. IIf
			' returns Object, so the result is converted back to String on return.
			Return IIf(Mid(Path, Len(Path), 1) <> "\", Path & "\", Path)
		Else
			Return ""
		End If
	End Function

	'***************************************************************************************************************************************
	' Find File
	'***************************************************************************************************************************************
	''' <summary>
	''' Checks the existence of specified file.
	''' </summary>
	''' <param name="path">The absolute path (filename).</param>
	''' <returns>Returns True when success, otherwise False.</returns>
	Public Function FileExists(path As String) As Boolean
		' File.Exists also returns False for a folder path, an empty or invalid path, or one the
		' process cannot access.
		If File.Exists(path) = True Then
			Return True
		Else
			Return False
		End If
	End Function
	'***************************************************************************************************************************************
	'
	'It is also possible to start a program by giving the file name with the appropriate extension
	'(filecreatedwithrelatedprogram.extension, e.g. willstart.mp2).
	'After this Windows will start this program.
	'***************************************************************************************************************************************
	''' <summary>
	''' Shells the specified file with the related program.
	''' </summary>
	''' <param name="fname">The specified filename.</param>
	Public Sub StartProgramByFilename(fname As String)
		Try
			' A document path opens in the program registered for its extension. Any failure is
			' shown to the user and not rethrown.
			Process.Start(fname)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	'***************************************************************************************************************************************
	' Copy Default Files
	'***************************************************************************************************************************************
	''' <summary>
	''' Copies the default channel layouts.
	''' </summary>
	Public Sub Copy_DefaultFiles()
		SystemMessages.AddSystemMessage("Copying Default Files...", "System")
		' This relies on Create_MyDocumentsDefaultFolders having run first. If that routine could
		' not create the Channel Layouts subfolder, the variable still holds the Documents folder
		' itself, and the defaults are copied there. Overwrite is True, so same-named layouts in
		' the destination are replaced on every call.
		CopyFiles(ApplicationPath & "\Defaults", UsersMyChannelLayoutsFolder, True)
	End Sub
	''' <summary>
	''' Copies the files of the source directory to the destination directory.
	''' </summary>
	''' <param name="SourceDirectory">The source directory.</param>
	''' <param name="DestinationDirectory">The destination directory.</param>
	''' <param name="overwrite">When true overwrites already existing files.</param>
	Public Sub CopyFiles(SourceDirectory As String, DestinationDirectory As String, overwrite As Boolean)
		Dim filePath As String
		' A missing source folder makes the copy a silent no-op.
		If Directory.Exists(SourceDirectory) = False Then
			Exit Sub
		End If
		' DestinationDirectory must not be empty: Substring(-1, 1) would throw here, outside the
		' Try.
		If (DestinationDirectory.Substring(DestinationDirectory.Length - 1, 1) <> Path.DirectorySeparatorChar) Then
			DestinationDirectory += Path.DirectorySeparatorChar
		End If
		' GetFileSystemEntries also lists subfolders. File.Copy fails on those and the catch skips
		' them, so only top-level files are copied.
		Dim fileCollection As String() = Directory.GetFileSystemEntries(SourceDirectory)
		For Each filePath In fileCollection
			Try
				' Every copy error is swallowed, including a file that already exists when
				' overwrite is False, a locked file or a missing destination folder. The caller
				' gets no signal of failure.
				File.Copy(filePath, DestinationDirectory & Path.GetFileName(filePath), overwrite)
			Catch ex As Exception
				'Ignore file already exists error...
			End Try
		Next
	End Sub
End Module
