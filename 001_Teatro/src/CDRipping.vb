' Lists the computer's CD drives, shows the tracks of the chosen disc in a grid, previews them on
' audio channel 0 and extracts one track or a range of tracks to WAV files. A timer polls the
' drive so that the grid refills once a readable disc is present, and so that the position display
' follows playback. The class fields hold the row selection: a plain click marks one row, and a
' Ctrl-click marks a range. Both set the inclusive start and end rows that CDRippingLoop later
' extracts. Extraction and WAV export are waited on by looping over the shared flags CDRippingDone
' and WavWritingDone while pumping messages, until they turn True or CDRippingCancel is raised.
Imports Syncfusion
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports System.ComponentModel

Public Class CDRipping

	''' <summary>
	''' Duration of the track last started by Play_CDTrack, as returned by GetCdTrackDuration and
	''' converted to an Integer.
	''' </summary>
	Private ActualTrackLength As Integer = 0
	''' <summary>
	''' While True, the timer tick leaves the position text unchanged during playback.
	''' </summary>
	Private NoPositionUpdate As Boolean = False
	Private NewPlayPosition As Integer = 0
	''' <summary>
	''' 1-based grid row of the current track; Play_CDTrack uses it directly as the CD track number,
	''' because rows are built one per track starting at row 1.
	''' </summary>
	Private SfGridCDTracks_Selected_Row As Integer = 1
	''' <summary>
	''' Row that Mark_Channel highlighted last, so that its colors can be reset when another row is
	''' marked.
	''' </summary>
	Private SfGridCDTracks_Previous_Row_Selection As Integer = 1
	''' <summary>
	''' Inclusive track range that CDRippingLoop extracts; a single marked row sets both start and
	''' end to that row.
	''' </summary>
	Private SfGridCDTracks_EditSelectionStart As Integer = 1
	Private SfGridCDTracks_EditSelectionEnd As Integer = 1
	''' <summary>
	''' True while a multi-row mark is shown; Mark_Channel then leaves the highlighting alone until
	''' Remove_Grid_Range_Mark clears the flag.
	''' </summary>
	Private SfGridCDTracks_RangeIsActive As Boolean = False

	''' <summary>
	''' Centers the form on MainForm, starts CD monitoring and the polling timer, then fills the
	''' drive list; selecting the first drive there loads the tracks through SelectedIndexChanged.
	''' </summary>
	Private Sub CDRipping_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		' Example: MainForm.Top 100, MainForm.Height 600, form height 300 gives 100 + 300 - 150 =
		' 250.
		Me.Top = CInt(MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2))
		Me.Left = CInt(MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2))

		MainForm.ADJS.EnableCdMonitor(True)
		tmrCDDrive.Enabled = True
		LoadCDDrives()

		rbtnStop.Checked = True
		' The default applies when the value is absent; the click handlers store "True"/"False"
		' strings, which convert back to Boolean here.
		mnuAddTracknumberToFilename.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Options", "AddTracknumberToFilename", False)
		mnuAddArtistNameToFilename.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Options", "AddArtistNameToFilename", True)

		chkAlwaysOnTop.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "CDRippingAlwaysOnTop", False)
		Me.TopMost = chkAlwaysOnTop.Checked

	End Sub

	''' <summary>
	''' Releases channel 0 and marks it unloaded, then turns off monitoring and the timer so that no
	''' tick runs against the closing form.
	''' </summary>
	Private Sub CDRipping_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

		ADJS_StopSound(0, False)
		ADJS_CloseSound(0)
		ADJS_SoundIsLoaded(0) = False

		MainForm.ADJS.EnableCdMonitor(False)
		tmrCDDrive.Enabled = False

	End Sub

	Private Sub CDRipping_Resize(sender As Object, e As EventArgs) Handles Me.Resize

		'Bei der ersten 'Windows Message' tritt hier ein Fehler auf!?!?
		If Me.Visible = True Then
			Try
				' The title column takes the width left over by columns 0 and 2, less 20 pixels;
				' for example, a width of 500 with columns of 40 and 80 gives 360.
				SfGridCDTracks.Cols.Size(1) = SfGridCDTracks.Width - SfGridCDTracks.Cols.Size(0) - SfGridCDTracks.Cols.Size(2) - 20
			Catch ex As System.NullReferenceException

			End Try
		End If

	End Sub

	Private Sub CDRipping_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

		' Space toggles between play and stop by calling the MouseDown handlers directly, then
		' checks the matching radio button so the buttons show the new state.
		Select Case e.KeyCode
			Case Keys.Space
				If Not ADJS_ChannelIsPlaying(0) Then
					rbtnPlay_MouseDown(Nothing, Nothing)
					rbtnPlay.Checked = True
				Else
					rbtnStop_MouseDown(Nothing, Nothing)
					rbtnStop.Checked = True
				End If
		End Select

	End Sub

	''' <summary>
	''' True fills the menu tooltips in German when UILanguage is "deutsch" and in English
	''' otherwise; False clears every one of them.
	''' </summary>
	Public Sub Set_CDRipping_Tooltips(ByVal state As Boolean)

		If state = True Then
			If UILanguage = "deutsch" Then
				mnuCDTrayOpen.ToolTipText = "Öffnet die CD Schublade."
				mnuCDTrayClose.ToolTipText = "Schliesst die CD Schublade."
				mnuExtractSelectedTrack.ToolTipText = "Extrahiert nur die selektierten CD Tracks."
				mnuAllTracks.ToolTipText = "Extrahiert alle Tracks von der CD."
				mnuAddTracksToSoundlist.ToolTipText = "Fügt die extrahierten CD Tracks der Soundliste hinzu."
				mnuAddTracknumberToFilename.ToolTipText = "Fügt dem Dateinamen die Spurnummer hinzu."
				mnuAddArtistNameToFilename.ToolTipText = "Fügt dem Dateinamen den Namen des Künstlers hinzu."
				mnuRetrieveCDInfoFromCDDB.ToolTipText = "Wenn der PC über eine Internetverbindung verfügt," & ControlChars.NewLine & "werden die Informationen für die CD von Gnudb.org geladen."
			Else
				mnuCDTrayOpen.ToolTipText = "Opens the tray of your CD drive."
				mnuCDTrayClose.ToolTipText = "Cloeses the tray of your CD drive"
				mnuExtractSelectedTrack.ToolTipText = "Extracts the selected CD tracks only."
				mnuAllTracks.ToolTipText = "Extracts all tracks from the CD."
				mnuAddTracksToSoundlist.ToolTipText = "Adds the extracted track(s) to the soundlist."
				mnuAddTracknumberToFilename.ToolTipText = "Adds the tracknumber to the filename."
				mnuAddArtistNameToFilename.ToolTipText = "Adds the artist name to the filename."
				mnuRetrieveCDInfoFromCDDB.ToolTipText = "If the PC is connected to the internet," & ControlChars.NewLine & "the info for the CD will be retrieved from Gnudb.org."
			End If
		Else
			mnuCDTrayOpen.ToolTipText = ""
			mnuCDTrayClose.ToolTipText = ""
			mnuExtractSelectedTrack.ToolTipText = ""
			mnuAllTracks.ToolTipText = ""
			mnuAddTracksToSoundlist.ToolTipText = ""
			mnuAddTracknumberToFilename.ToolTipText = ""
			mnuAddArtistNameToFilename.ToolTipText = ""
			mnuRetrieveCDInfoFromCDDB.ToolTipText = ""
		End If

	End Sub

	Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged

		Me.TopMost = chkAlwaysOnTop.Checked
		' Saved as a string via CStr and read back as a Boolean in CDRipping_Load.
		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "CDRippingAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))

	End Sub

	''' <summary>
	''' Adds the drives in order 0 to count-1, so a combo index equals the drive index that the
	''' other handlers pass to the audio component after casting SelectedIndex to Short.
	''' </summary>
	Private Sub LoadCDDrives()

		If UILanguage = "english" Then
			stbStatus.Text = "Getting CD Drives..."
		Else
			stbStatus.Text = "Ermittele CD Laufwerke..."
		End If
		cmbCDDrives.Items.Clear()
		Dim nNumCDs As Short = MainForm.ADJS.GetCdDriveCount
		For i As Short = 0 To nNumCDs - 1
			cmbCDDrives.Items.Add(MainForm.ADJS.GetCdDriveLetter(i).ToUpper & ": " & MainForm.ADJS.GetCdDriveDesc(i))
		Next
		' With no drives, SelectedIndex stays unset and no track loading is triggered.
		If cmbCDDrives.Items.Count > 0 Then
			cmbCDDrives.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Every drive change rebuilds the track grid.
	''' </summary>
	Private Sub cmbCDDrives_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCDDrives.SelectedIndexChanged

		Get_CD_Contents()

	End Sub

	''' <summary>
	''' Clears any range mark first, empties the grid when the drive is neither ready nor occupied,
	''' and otherwise writes one placeholder "Track NN" row with its duration per track.
	''' CDRippingLoop relies on that "Track" prefix to decide between a save dialog and a folder
	''' dialog.
	''' </summary>
	Public Sub Get_CD_Contents()

		SfGridCDTracks_Remove_Grid_Range_Mark()

		If UILanguage = "english" Then
			stbStatus.Text = "Loading CD tracks ..."
		Else
			stbStatus.Text = "CD Tracks werden gelesen..."
		End If

		If MainForm.ADJS.GetCdStatus(CShort(cmbCDDrives.SelectedIndex)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CShort(cmbCDDrives.SelectedIndex)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			SfGridCDTracks.RowCount = 0
		Else
			Dim nNumTracks As Short = MainForm.ADJS.GetCdNumTracks(CType(cmbCDDrives.SelectedIndex, Short))
			If nNumTracks <= 0 Then
				SfGridCDTracks.RowCount = 0
			Else
				' The grid is emptied and then grown one row at a time, so that row i exists
				' before its cells are written.
				SfGridCDTracks.RowCount = 0
				For i As Short = 1 To nNumTracks
					SfGridCDTracks.RowCount += 1
					' Two-digit padding: track 7 gives "Track 07", and track 12 gives "Track 12".
					If i <= 9 Then
						SfGridCDTracks(i, 1).Text = "Track 0" & i.ToString
					Else
						SfGridCDTracks(i, 1).Text = "Track " & i.ToString
					End If
					Dim dSeconds As Double = MainForm.ADJS.GetCdTrackDuration(CType(cmbCDDrives.SelectedIndex, Short), i)
					SfGridCDTracks(i, 2).Text = ConvertSecondsToTimeString(dSeconds)
				Next
				If UILanguage = "english" Then
					stbStatus.Text = "CD tracks loaded"
				Else
					stbStatus.Text = "CD Tracks wurden geladen"
				End If
				' Selection and edit range go back to row 1 for the new disc; the range mark was
				' already removed, so Mark_Channel can highlight row 1.
				SfGridCDTracks_Selected_Row = 1
				SfGridCDTracks_EditSelectionStart = 1
				SfGridCDTracks_EditSelectionEnd = 1
				SfGridCDTracks_Mark_Channel(1)
			End If
		End If

	End Sub

	''' <summary>
	''' Works in two modes. With an empty grid, it polls the drive and reports an open tray or
	''' reloads the contents, which is how an inserted disc appears. With a filled grid, it keeps
	''' the Stop/Play buttons and the position text in step with channel 0. Any error jumps to L0
	''' and ends the tick silently.
	''' </summary>
	Private Sub tmrCDDrive_Tick(sender As Object, e As EventArgs) Handles tmrCDDrive.Tick

		On Error GoTo L0

		If SfGridCDTracks.RowCount = 0 Then
			If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) = AudioDjStudio.enumCdStatus.cdsTrayOpened Then
				If UILanguage = "english" Then
					stbStatus.Text = "CD tray is open!"
				Else
					stbStatus.Text = "CD Lade ist offen!"
				End If
			Else
				Get_CD_Contents()
			End If
		Else
			' Playback ended on its own (the channel is stopped but Stop is not yet checked), so
			' the display is reset and Stop is checked.
			If ADJS_ChannelIsStopped(0) = True And rbtnStop.Checked = False Then
				txtPosition.Text = "00:00:00"
				rbtnStop.Checked = True
			End If
			If Not ADJS_ChannelIsPlaying(0) Then
				Exit Sub
			End If
			If NoPositionUpdate = True Then
				Exit Sub
			End If
			txtPosition.Text = ADJS_GetPlaybackPositionString(0, True, False)
			' Keeps Play checked for as long as the channel plays, whatever started it.
			If rbtnPlay.Checked = False Then
				rbtnPlay.Checked = True
			End If
		End If

L0:	' Wenn beim lesen des CD Inhalts ein Fehler auftritt

	End Sub

	''' <summary>
	''' Refuses to play unless the drive is ready or occupied. It then closes channel 0, loads the
	''' selected track from the CD, routes it to the preview device under ASIO, applies the preview
	''' volume and starts playback.
	''' </summary>
	Private Sub Play_CDTrack()

		Dim selected_drive As Short = CType(cmbCDDrives.SelectedIndex, Short)
		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			If UILanguage = "english" Then
				MsgBox("Drive: " & MainForm.ADJS.GetCdDriveLetter(selected_drive).ToUpper & ": " & MainForm.ADJS.GetCdDriveDesc(selected_drive) & " is not ready!", MsgBoxStyle.Critical)
			Else
				MsgBox("Laufwerk: " & MainForm.ADJS.GetCdDriveLetter(selected_drive).ToUpper & ": " & MainForm.ADJS.GetCdDriveDesc(selected_drive) & " ist nicht bereit!", MsgBoxStyle.Critical)
			End If
			Exit Sub
		End If

		' Falls back to row 1 when tracks exist but no valid row is selected.
		If SfGridCDTracks.RowCount > 0 And SfGridCDTracks_Selected_Row < 1 Then
			SfGridCDTracks_Selected_Row = 1
			SfGridCDTracks_Mark_Channel(1)
		End If
		Dim tracknumber As Short = CType(SfGridCDTracks_Selected_Row, Short)

		' Closing first releases whatever channel 0 held, so that the CD track replaces it.
		ADJS_CloseSound(0)
		MainForm.ADJS.LoadTrackFromCd(0, selected_drive, tracknumber)
		ADJS_SoundIsLoaded(0) = True

		' SoundIsLoaded(0) was set just above, so in effect only the engine type decides the
		' rerouting.
		If ADJS_AudioEngine = "ASIO" And ADJS_SoundIsLoaded(0) = True Then
			ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)
		End If

		ADJS_Set_Volume(0, PreviewVolume)

		ADJS_PlaySound(0)
		ActualTrackLength = MainForm.ADJS.GetCdTrackDuration(selected_drive, tracknumber)

	End Sub

	Private Sub rbtnPlay_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPlay.MouseDown

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		' A paused channel resumes from where it stopped, with the volume applied again; otherwise
		' the selected track starts from the beginning.
		If ADJS_ChannelIsPaused(0) = True Then
			ADJS_Set_Volume(0, PreviewVolume)
			ADJS_ResumeSound(0)
		Else
			Play_CDTrack()
		End If
		stbStatus.Text = ""

	End Sub

	Private Sub rbtnPause_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPause.MouseDown

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		' Pause does nothing unless the channel is playing.
		If Not ADJS_ChannelIsPlaying(0) = True Then
			Exit Sub
		End If
		ADJS_PauseSound(0)

	End Sub

	Private Sub rbtnStop_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnStop.MouseDown

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		' Stops a playing or a paused channel, passing ClickFix through, and always resets the
		' position text.
		If ADJS_ChannelIsPlaying(0) Or ADJS_ChannelIsPaused(0) Then
			ADJS_StopSound(0, ClickFix)
		End If
		txtPosition.Text = "00:00:00"

	End Sub

	''' <summary>
	''' Holding the button spools forward; the timer drops to 100 ms so that the position text
	''' updates ten times a second until MouseUp restores 1000 ms.
	''' </summary>
	Private Sub CD_Forward_MouseDown(sender As Object, e As EventArgs) Handles CD_Forward.MouseDown

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If Not ADJS_ChannelIsPlaying(0) Then Exit Sub

		SpoolForward(0)
		tmrCDDrive.Interval = 100

	End Sub

	Private Sub CD_Forward_MouseUp(sender As Object, e As EventArgs) Handles CD_Forward.MouseUp

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If Not ADJS_ChannelIsPlaying(0) Then Exit Sub

		' Ends spooling, restores the normal one-second polling and moves focus to the button
		' matching the channel state.
		SpoolStop()
		tmrCDDrive.Interval = 1000
		RemoveFocus()

	End Sub

	Private Sub CD_Rewind_MouseDown(sender As Object, e As EventArgs) Handles CD_Rewind.MouseDown

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If Not ADJS_ChannelIsPlaying(0) Then Exit Sub

		' Same pattern as forward spooling, in reverse.
		SpoolRewind(0)
		tmrCDDrive.Interval = 100

	End Sub

	Private Sub CD_Rewind_MouseUp(sender As Object, e As EventArgs) Handles CD_Rewind.MouseUp

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If Not ADJS_ChannelIsPlaying(0) Then Exit Sub

		SpoolStop()
		tmrCDDrive.Interval = 1000
		RemoveFocus()

	End Sub

	''' <summary>
	''' Moves one row up, unless already on row 1, and always starts playback of that track, even if
	''' nothing was playing.
	''' </summary>
	Private Sub CD_Previous_Click(sender As Object, e As EventArgs) Handles CD_Previous.Click

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If SfGridCDTracks.RowCount = 0 Then Exit Sub
		If SfGridCDTracks_Selected_Row = 1 Then Exit Sub

		SfGridCDTracks_Selected_Row -= 1
		SfGridCDTracks_Mark_Channel(SfGridCDTracks_Selected_Row)

		If ADJS_ChannelIsPlaying(0) = True Then
			ADJS_StopSound(0)
		End If
		Play_CDTrack()

	End Sub

	Private Sub CD_Previous_MouseUp(sender As Object, e As MouseEventArgs) Handles CD_Previous.MouseUp

		RemoveFocus()

	End Sub

	''' <summary>
	''' Moves one row down, unless already on the last row, and always starts playback of that
	''' track.
	''' </summary>
	Private Sub CD_Next_Click(sender As Object, e As EventArgs) Handles CD_Next.Click

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		If SfGridCDTracks.RowCount = 0 Then Exit Sub
		If SfGridCDTracks_Selected_Row = SfGridCDTracks.RowCount Then Exit Sub

		SfGridCDTracks_Selected_Row += 1
		SfGridCDTracks_Mark_Channel(SfGridCDTracks_Selected_Row)

		If ADJS_ChannelIsPlaying(0) Then
			ADJS_StopSound(0)
		End If
		Play_CDTrack()

	End Sub

	Private Sub CD_Next_MouseUp(sender As Object, e As MouseEventArgs) Handles CD_Next.MouseUp

		RemoveFocus()

	End Sub

	''' <summary>
	''' Stops any preview and rebuilds the grid with names from the CDDB album title and track
	''' titles, stripped of characters not allowed in file names. Two menu options shape the names.
	''' These names later become the output file names in CDRippingLoop.
	''' </summary>
	Public Sub FillTracksListFromCDDB(ByVal nCdDriveIndex As Short)

		If ADJS_ChannelIsPlaying(0) Then
			ADJS_StopSound(0)
			ADJS_CloseSound(0)
			ADJS_SoundIsLoaded(0) = False
			rbtnStop.PerformClick()
			txtPosition.Text = "00:00:00"
		End If
		SfGridCDTracks.RowCount = 0

		Dim nNumTracks As Short = MainForm.ADJS.GetCdNumTracks(nCdDriveIndex)
		' Only a count of -36 shows the not-ready message; any other count of zero or below leaves
		' the grid empty without a message.
		If nNumTracks <= 0 Then
			If nNumTracks = -36 Then
				If UILanguage = "english" Then
					MessageBox.Show("CD Drive not ready!", "CD Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					MessageBox.Show("CD Laufwerk nicht bereit!", "CD Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
			End If
		Else
			For i As Short = 1 To nNumTracks
				SfGridCDTracks.RowCount += 1
				' mnuAddArtistNameToFilename inserts this album title into the name.
				Dim album As String = MainForm.ADJS.CddbGetAlbumInfo(nCdDriveIndex, AudioDjStudio.enumCddbAlbumInfo.cddbalbumTitle)
				' These characters are removed because the text becomes a file name; for example,
				' "AC/DC: Live" becomes "ACDC Live".
				Dim ForbiddenChars() As Char = "\/:*?""<>|".ToCharArray
				For Each c As Char In ForbiddenChars
					album = album.Replace(c.ToString, "")
				Next
				Dim TrackTitle As String = MainForm.ADJS.CddbGetTrackTitle(nCdDriveIndex, i)
				' A track without CDDB data still gets a distinct name containing its number.
				If TrackTitle = "" Then
					TrackTitle = "Track " & i.ToString & " (no info received)"
				End If
				For Each c As Char In ForbiddenChars
					TrackTitle = TrackTitle.Replace(c.ToString, "")
				Next
				' Examples: track 4 with both options gives "04 - Album - Title"; track 12 with
				' only the track number option gives "12 - Title"; with neither option, only the
				' title remains.
				If i <= 9 Then
					If mnuAddTracknumberToFilename.Checked = True Then
						If mnuAddArtistNameToFilename.Checked = True Then
							SfGridCDTracks(i, 1).Text = "0" & i.ToString & " - " & album & " - " & TrackTitle
						Else
							SfGridCDTracks(i, 1).Text = "0" & i.ToString & " - " & TrackTitle
						End If
					Else
						If mnuAddArtistNameToFilename.Checked = True Then
							SfGridCDTracks(i, 1).Text = album & " - " & TrackTitle
						Else
							SfGridCDTracks(i, 1).Text = TrackTitle
						End If
					End If
				Else
					If mnuAddTracknumberToFilename.Checked = True Then
						If mnuAddArtistNameToFilename.Checked = True Then
							SfGridCDTracks(i, 1).Text = i.ToString & " - " & album & " - " & TrackTitle
						Else
							SfGridCDTracks(i, 1).Text = i.ToString & " - " & TrackTitle
						End If
					Else
						If mnuAddArtistNameToFilename.Checked = True Then
							SfGridCDTracks(i, 1).Text = album & " - " & TrackTitle
						Else
							SfGridCDTracks(i, 1).Text = TrackTitle
						End If
					End If
				End If
				Dim dSeconds As Double = MainForm.ADJS.GetCdTrackDuration(CType(cmbCDDrives.SelectedIndex, Short), i)
				SfGridCDTracks(i, 2).Text = ConvertSecondsToTimeString(dSeconds)
			Next
			' Selects row 1 again for the refilled list.
			If SfGridCDTracks.RowCount > 0 Then
				SfGridCDTracks_Mark_Channel(1)
				SfGridCDTracks_Selected_Row = 1
			End If
		End If

	End Sub

	''' <summary>
	''' Disables each top-level control; Refresh repaints at once, because the rip loop keeps
	''' running on the UI thread.
	''' </summary>
	Public Sub DisableAllElements()

		For Each ctrl As Control In Me.Controls
			ctrl.Enabled = False
		Next
		Me.Refresh()

	End Sub

	''' <summary>
	''' Sets every top-level control to enabled, regardless of its state before disabling.
	''' </summary>
	Public Sub EnableAllElements()

		For Each ctrl As Control In Me.Controls
			ctrl.Enabled = True
		Next
		Me.Refresh()

	End Sub

	''' <summary>
	''' Moves focus to the radio button that matches channel 0; the pause check comes last, so a
	''' paused channel ends with focus on Pause.
	''' </summary>
	Private Sub RemoveFocus()

		If ADJS_ChannelIsPlaying(0) Then
			rbtnPlay.Select()
		ElseIf Not ADJS_ChannelIsPlaying(0) Then
			rbtnStop.Select()
		End If
		If ADJS_ChannelIsPaused(0) Then
			rbtnPause.Select()
		End If

	End Sub

	Private Sub mnuCDTrayOpen_Click(sender As Object, e As EventArgs) Handles mnuCDTrayOpen.Click

		' Only ejects when the tray is not already open; channel 0 is released first, and the
		' emptied grid makes the timer switch to polling the drive.
		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsTrayOpened Then
			If ADJS_ChannelIsPlaying(0) Then
				ADJS_StopSound(0)
			End If
			ADJS_CloseSound(0)
			ADJS_SoundIsLoaded(0) = False
			MainForm.ADJS.PerformActionOnCd(CType(cmbCDDrives.SelectedIndex, Short), AudioDjStudio.enumCdActions.cdOpenDoor)
			SfGridCDTracks.RowCount = 0
		End If

	End Sub

	Private Sub mnuCDTrayClose_Click(sender As Object, e As EventArgs) Handles mnuCDTrayClose.Click

		' Only closes an open tray; the timer then reloads the grid once the drive stops reporting
		' an open tray.
		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) = AudioDjStudio.enumCdStatus.cdsTrayOpened Then
			MainForm.ADJS.PerformActionOnCd(CType(cmbCDDrives.SelectedIndex, Short), AudioDjStudio.enumCdActions.cdCloseDoor)
			If UILanguage = "english" Then
				stbStatus.Text = "Loading CD ..."
			Else
				stbStatus.Text = "CD wird geladen..."
			End If
		End If

	End Sub

	Private Sub mnuExtractSelectedTrack_Click(sender As Object, e As EventArgs) Handles mnuExtractSelectedTrack.Click

		' Extracts whatever the edit range holds: a single marked row or a Ctrl-clicked range.
		CDRippingLoop()

	End Sub

	Private Sub mnuAllTracks_Click(sender As Object, e As EventArgs) Handles mnuAllTracks.Click

		' Sets the range directly and marks it in the grid, so the marks match the range even if
		' no ripping follows.
		SfGridCDTracks_EditSelectionStart = 1
		SfGridCDTracks_EditSelectionEnd = SfGridCDTracks.RowCount
		If SfGridCDTracks.RowCount > 0 Then SfGridCDTracks_Mark_Grid_Range(1, SfGridCDTracks.RowCount)
		CDRippingLoop()

	End Sub

	''' <summary>
	''' Checks connectivity, then only asks the audio component for the CDDB server list; this
	''' handler does not change the grid.
	''' </summary>
	Private Sub mnuRetrieveCDInfoFromCDDB_Click(sender As Object, e As EventArgs) Handles mnuRetrieveCDInfoFromCDDB.Click

		If CheckForNetworkConnectivity() = False Then
			If UILanguage = "english" Then
				MessageBox.Show("No network connection available!?", "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				MessageBox.Show("Keine Netzwerk Verbindung vorhanden!?", "Netzwerk Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Else
			MainForm.ADJS.CddbRequestServersList()
		End If

	End Sub

	Private Sub mnuAddTracknumberToName_Click(sender As Object, e As EventArgs) Handles mnuAddTracknumberToFilename.Click

		' Stored as a string; the option only affects names when FillTracksListFromCDDB builds
		' them.
		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Options", "AddTracknumberToFilename", CStr(mnuAddTracknumberToFilename.Checked))

	End Sub

	Private Sub mnuAddArtistNameToFilename_Click(sender As Object, e As EventArgs) Handles mnuAddArtistNameToFilename.Click

		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Options", "AddArtistNameToFilename", CStr(mnuAddArtistNameToFilename.Checked))

	End Sub

	''' <summary>
	''' Needs a ready or occupied drive and stops the preview first. Placeholder names lead to one
	''' save dialog; real names lead to a folder dialog with one file per grid title. It then walks
	''' the edit range: each track is extracted into channel 0, exported to WAV and optionally added
	''' to the sound list. Meanwhile the form is disabled and a progress window is shown.
	''' </summary>
	Public Sub CDRippingLoop()

		Dim outputfilepathname As String = ""
		Dim start_track As Short
		Dim end_track As Short
		Dim filename As String = ""
		Dim savepath As String = SoundDirectory

		If MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsReady And MainForm.ADJS.GetCdStatus(CType(cmbCDDrives.SelectedIndex, Short)) <> AudioDjStudio.enumCdStatus.cdsOccupied Then
			Exit Sub
		End If
		ADJS_StopSound(0)
		ADJS_CloseSound(0)
		ADJS_SoundIsLoaded(0) = False
		If SfGridCDTracks.RowCount > 0 And SfGridCDTracks_Selected_Row < 1 Then
			SfGridCDTracks_Selected_Row = 1
			SfGridCDTracks_Mark_Channel(1)
		End If

		' Only row 1 is examined to choose the naming mode.
		Dim desc As String = SfGridCDTracks.Item(1, 1).Text
		' Elemente mit dem Namen 'Track NNN' lesen, andernfalls nach dem extrahieren vorschlagen
		If desc.Length >= 5 AndAlso desc.Substring(0, 5) = "Track" Then
			filename = Save_CDTrack_Dialog()
			' An empty result means the dialog was cancelled, so nothing is ripped.
			If filename = "" Then Exit Sub
		Else
			FolderDialog.ShowNewFolderButton = True
			FolderDialog.SelectedPath = savepath
			If UILanguage = "english" Then
				FolderDialog.Description = "Select a folder where you want the ripped CD tracks to be saved..."
			Else
				FolderDialog.Description = "Wählen Sie einen Ordner aus, in dem die CD Tracks gespeichert werden sollen..."
			End If
			If FolderDialog.ShowDialog() = DialogResult.OK Then
				savepath = ReturnProperPath(FolderDialog.SelectedPath)
			Else
				Exit Sub
			End If
		End If

		' Cleared before the loop; ExtractCDTracks, WriteWAVFile or the progress window can raise
		' it.
		CDRippingCancel = False
		start_track = CType(SfGridCDTracks_EditSelectionStart, Short)
		end_track = CType(SfGridCDTracks_EditSelectionEnd, Short)

		DisableAllElements()
		CDRippingProgress.Show()
		' Lets the progress window paint before the first long extraction starts.
		Application.DoEvents()

		For track_iterator As Short = start_track To end_track
			' Cancel is checked at the top of each track, so the remaining tracks are skipped.
			If CDRippingCancel = True Then
				Exit For
			End If
			' The row of the track being read turns crimson and is scrolled into view.
			SfGridCDTracks(track_iterator, 0).BackColor = Color.Crimson
			SfGridCDTracks.RefreshRange(GridRangeInfo.Cells(track_iterator, 0, track_iterator, 0))
			Dim rinfo As GridRangeInfo = GridRangeInfo.Row(track_iterator)
			SfGridCDTracks.ScrollCellInView(rinfo)
			'--------------------------------------------------
			'Wenn mehrere Tracks markiert sind...
			'--------------------------------------------------
			If end_track > start_track Then
				If Not filename = "" Then
					' With several tracks and one chosen name, the extension, if any, is
					' replaced by a two-digit track suffix. For example, "C:\Sounds\show.wav" for
					' tracks 3 to 5 gives "show 03.wav", "show 04.wav" and "show 05.wav".
					outputfilepathname = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(filename), System.IO.Path.GetFileNameWithoutExtension(filename)) & " " & Format(track_iterator, "0#") & ".wav"
				Else
					' Without a chosen name, the grid title becomes the file name inside the
					' chosen folder.
					outputfilepathname = savepath & SfGridCDTracks(track_iterator, 1).Text & ".wav"
				End If
				' A declined overwrite or a failed delete skips only this track; the loop goes on.
				If OverwriteExistingFile(outputfilepathname) = True Then
					ExtractCDTracks(track_iterator, start_track, end_track)
					' A cancel raised during extraction skips writing this track.
					If CDRippingCancel = False Then
						WriteWAVFile(outputfilepathname)
						If mnuAddTracksToSoundlist.Checked = True Then
							OpenSoundSilent(SelectedChannel, outputfilepathname)
						End If
					End If
				End If
			Else
				' A single track with a chosen name is written exactly at that path, whatever its
				' extension.
				If Not filename = "" Then
					If OverwriteExistingFile(filename) = True Then
						ExtractCDTracks(track_iterator, start_track, end_track)
						If CDRippingCancel = False Then
							WriteWAVFile(filename)
							If mnuAddTracksToSoundlist.Checked = True Then
								OpenSoundSilent(SelectedChannel, filename)
							End If
						End If
					End If
				Else
					' Built from the grid title in the folder mode.
					filename = savepath & SfGridCDTracks(track_iterator, 1).Text & ".wav"
					If OverwriteExistingFile(filename) = True Then
						ExtractCDTracks(track_iterator, start_track, end_track)
						If CDRippingCancel = False Then
							WriteWAVFile(filename)
							If mnuAddTracksToSoundlist.Checked = True Then
								OpenSoundSilent(SelectedChannel, filename)
							End If
						End If
					End If
				End If
			End If
			' Every visited row ends turquoise, whether it was written, skipped or cancelled.
			SfGridCDTracks(track_iterator, 0).BackColor = Color.Turquoise
		Next

		CDRippingProgress.Close()
		EnableAllElements()
		' Repaints the range mark over the crimson and turquoise colors, leaving the same range
		' selected for another run.
		SfGridCDTracks_Mark_Grid_Range(SfGridCDTracks_EditSelectionStart, SfGridCDTracks_EditSelectionEnd)
		If UILanguage = "english" Then
			stbStatus.Text = "CD ripping finished!"
		Else
			stbStatus.Text = "CD lesen beendet!"
		End If

	End Sub

	''' <summary>
	''' Shows progress such as "Reading CD track 5 (2 of 4)" for range 4 to 7 (5-4+1 = 2, 7-4+1 =
	''' 4), loads the track into channel 0 and waits until CDRippingDone turns True. A load error
	''' shows a message and raises CDRippingCancel, which stops the whole loop.
	''' </summary>
	Public Sub ExtractCDTracks(ByVal TrackNum As Short, ByVal start_track As Short, end_track As Short)

		On Error GoTo L0

		Dim nCdDrive As Short = CType(cmbCDDrives.SelectedIndex, Short)
		If UILanguage = "english" Then
			CDRippingProgress.lblReadingCDTrack.Text = "Reading CD track " & TrackNum & " (" & CType(TrackNum - start_track + 1, Short) & " of " & CType(end_track - start_track + 1, Short) & ")"
		Else
			CDRippingProgress.lblReadingCDTrack.Text = "Lese CD Track " & TrackNum & " (" & CType(TrackNum - start_track + 1, Short) & " von " & CType(end_track - start_track + 1, Short) & ")"
		End If
		MainForm.ADJS.CloseSound(0)
		ADJS_ErrorCode = MainForm.ADJS.LoadTrackFromCd(0, nCdDrive, TrackNum)
		If ADJS_ErrorCode <> 0 Then
			If UILanguage = "english" Then
				MessageBox.Show("Error while reading CD track " & TrackNum, "CD Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				MessageBox.Show("Fehler beim lesen von CD Track " & TrackNum, "CD Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			CDRippingCancel = True
		Else
			CDRippingDone = False
			' Pumps messages while waiting so that the progress window stays responsive and its
			' cancel can be seen; a cancel leaves at once.
			Do While CDRippingDone = False
				If CDRippingCancel = True Then
					Exit Sub
				Else
					Application.DoEvents()
				End If
			Loop
		End If

L0:	' Wenn beim [...] ein Fehler auftritt!

	End Sub

	''' <summary>
	''' Ignores an empty path. A nonzero error code from the export request shows a message and
	''' cancels the run; otherwise it waits, pumping messages, for WavWritingDone or a cancel, then
	''' pauses 500 ms before returning.
	''' </summary>
	Public Sub WriteWAVFile(ByVal FilePath As String)

		On Error GoTo L0

		If FilePath = "" Then Exit Sub
		ADJS_ErrorCode = MainForm.ADJS.RequestSoundExportToWav(0, FilePath, 0, -1)
		If ADJS_ErrorCode <> 0 Then
			If UILanguage = "english" Then
				MessageBox.Show("Error while writing file: " & FilePath, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				MessageBox.Show("Fehler beim schreiben von Datei: " & FilePath, "Datei Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			CDRippingCancel = True
		Else
			WavWritingDone = False
			Do While WavWritingDone = False
				If CDRippingCancel = True Then
					Exit Sub
				Else
					Application.DoEvents()
				End If
			Loop
			Wait(500)
		End If

L0:	' Wenn beim schreiben von Datei ein Fehler auftritt!

	End Sub

	''' <summary>
	''' Sets up the save dialog anew on each call and returns the chosen path, or "" when cancelled,
	''' which CDRippingLoop treats as an abort.
	''' </summary>
	Public Function Save_CDTrack_Dialog() As String

		' Set filter for file extension and default file extension 
		If UILanguage = "english" Then
			SaveFileDialog.Filter = "Supported Files (*.wav;*.*;)|*.wav;*.*|Audio Files (*.wav)|*.wav|All files (*.*)|*.*"
		Else
			SaveFileDialog.Filter = "Unterstützte Dateien (*.wav;*.*;)|*.wav;*.*|Audio Dateien (*.wav)|*.wav|Alle Dateien (*.*)|*.*"
		End If
		' Default Pfad bei jedem Aufruf anpassen!
		SaveFileDialog.InitialDirectory = SoundDirectory
		' Preset filename to ""
		SaveFileDialog.FileName = ""

		' Don't accept empty path/filenames:
		SaveFileDialog.CheckPathExists = True
		' Allow ',' and other normally invalid characters in path/filename:
		SaveFileDialog.ValidateNames = False
		' Don't Warn the user if the file exists
		SaveFileDialog.OverwritePrompt = False

		' Display Save dialog
		If UILanguage = "english" Then
			SaveFileDialog.Title = "Save WAV Audio File..."
		Else
			SaveFileDialog.Title = "WAV Audio Datei speichern..."
		End If

		VisualStyler_CommonDialogs(False)
		Dim result As DialogResult = SaveFileDialog.ShowDialog()
		VisualStyler_CommonDialogs(True)

		' If user clicked Cancel, exit now!
		If result <> DialogResult.OK Then Return ""

		Dim filename As String = SaveFileDialog.FileName
		' The next save dialog and the folder dialog both start from SoundDirectory, so the chosen
		' folder is remembered.
		SoundDirectory = ExtractPathname(filename)

		Return filename

	End Function

	Public Function OverwriteExistingFile(ByVal filename As String) As Boolean

		' Return false if File already exists and should not be overwritten
		' Delete filename and return true if file already exists and should be overwritten
		' Return true if file doesn't exist

		' Falls File vorhanden, nachfragen ob überschrieben werden soll... 
		' Wenn nicht -> 'FALSE' ... nächsten file speichern oder abbrechen
		If System.IO.File.Exists(filename) Then
			CDRippingProgress.Close()
			Dim mb_result As DialogResult
			If UILanguage = "english" Then
				mb_result = MessageBox.Show("The file " & filename & " already exist!" & ControlChars.NewLine & "Would you like to overwrite it?", "File Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			Else
				mb_result = MessageBox.Show("Die Datei " & filename & " existiert bereits!" & ControlChars.NewLine & "Soll sie überschrieben werden?", "Datei Fehler", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
			End If
			CDRippingProgress.Show()
			If mb_result = DialogResult.No Then
				Return False
			ElseIf mb_result = DialogResult.Yes Then
				If Not DeleteFile(filename, False) Then
					Return False
				End If
			End If
		End If
		Return True

	End Function

	''' <summary>
	''' Only clicks in column 0 count. A Ctrl-click marks the range from the current selected row to
	''' the clicked row and keeps the selected row as the anchor. A plain click clears any range,
	''' selects the row and switches to that track if a preview is playing.
	''' </summary>
	Private Sub SfGridCDTracks_MouseDown(sender As Object, e As MouseEventArgs) Handles SfGridCDTracks.MouseDown

		Dim p As Point = New Point(e.X, e.Y)
		Dim row As Integer = 0, col As Integer = 0
		SfGridCDTracks.PointToRowCol(p, row, col)
		If col > 0 Then Exit Sub

		If e.Button = MouseButtons.Left And row > 0 Then
			If My.Computer.Keyboard.CtrlKeyDown = True Then
				SfGridCDTracks_Mark_Grid_Range(SfGridCDTracks_Selected_Row, row)
			Else
				If SfGridCDTracks_RangeIsActive = True Then
					SfGridCDTracks_Remove_Grid_Range_Mark()
				End If
				SfGridCDTracks_Selected_Row = row
				SfGridCDTracks_Mark_Channel(row)
				If ADJS_ChannelIsPlaying(0) = True Then
					Play_CDTrack()
				End If
			End If
		End If

	End Sub

	Private Sub SfGridCDTracks_ResizingColumns(sender As Object, e As GridResizingColumnsEventArgs) Handles SfGridCDTracks.ResizingColumns

		' Only the resize that begins at column 1 is allowed; every other column resize is
		' cancelled.
		If e.Columns.Left <> 1 Then e.Cancel = True

	End Sub

	''' <summary>
	''' Ignored while Ctrl is held or a range is active. It resets the colors of the last marked
	''' row, highlights the new one and narrows the edit range to that single row.
	''' </summary>
	Private Sub SfGridCDTracks_Mark_Channel(ByVal row As Integer)

		If row > 0 Then
			If My.Computer.Keyboard.CtrlKeyDown = True Then Exit Sub
			If SfGridCDTracks_RangeIsActive = True Then Exit Sub
			SfGridCDTracks(SfGridCDTracks_Previous_Row_Selection, 0).BackColor = SfGridSetup.T4_GrayBlue
			SfGridCDTracks(SfGridCDTracks_Previous_Row_Selection, 0).TextColor = Color.Black
			SfGridCDTracks(row, 0).BackColor = Color.SlateGray
			SfGridCDTracks(row, 0).TextColor = Color.White
			SfGridCDTracks_Previous_Row_Selection = row
			SfGridCDTracks_EditSelectionStart = row
			SfGridCDTracks_EditSelectionEnd = row
		End If

	End Sub

	''' <summary>
	''' Orders the two rows, resets column 0 to its normal colors and highlights the range; for
	''' example, selected row 6 and a Ctrl-click on row 3 give rows 3 to 6. The flag is set even for
	''' a single row.
	''' </summary>
	Public Sub SfGridCDTracks_Mark_Grid_Range(ByVal from_row As Integer, ByVal to_row As Integer)

		If to_row < from_row Then
			Swap(from_row, to_row)
		End If
		If from_row = to_row Then
			SfGridCDTracks_Remove_Grid_Range_Mark()
		End If
		Dim styleInfo As New GridStyleInfo
		styleInfo.BackColor = SfGridSetup.T4_GrayBlue
		styleInfo.TextColor = Color.Black
		SfGridCDTracks.ChangeCells(GridRangeInfo.Cells(1, 0, SfGridCDTracks.RowCount, 0), styleInfo)
		styleInfo.BackColor = Color.SlateGray
		styleInfo.TextColor = Color.White
		SfGridCDTracks.ChangeCells(GridRangeInfo.Cells(from_row, 0, to_row, 0), styleInfo)
		SfGridCDTracks.RefreshRange(GridRangeInfo.Cells(from_row, 0, to_row, 0))
		SfGridCDTracks_EditSelectionStart = CType(from_row, Short)
		SfGridCDTracks_EditSelectionEnd = CType(to_row, Short)
		SfGridCDTracks_RangeIsActive = True

	End Sub

	''' <summary>
	''' Resets all of column 0 to its normal colors and sets the edit range back to row 1 without
	''' touching the selected row.
	''' </summary>
	Public Sub SfGridCDTracks_Remove_Grid_Range_Mark()

		Dim styleInfo As New GridStyleInfo
		styleInfo.BackColor = SfGridSetup.T4_GrayBlue
		styleInfo.TextColor = Color.Black
		SfGridCDTracks.ChangeCells(GridRangeInfo.Cells(1, 0, SfGridCDTracks.RowCount, 0), styleInfo)

		SfGridCDTracks_EditSelectionStart = 1
		SfGridCDTracks_EditSelectionEnd = 1
		SfGridCDTracks_RangeIsActive = False

	End Sub

End Class
