' Preferences window that centers itself over MainForm, labels the output device grid in English
' or German, and writes the user's choices straight into shared state: the Touchscreen window's
' size, position and button captions, the sample rate, and the always-on-top registry value.
' Keyboard input is forwarded to MainForm's key handlers so its shortcuts keep working while this
' form has focus. Closing saves path selections and hides the form instead of disposing it, so its
' controls keep their state for the next showing. Audio driver and sample rate choices only take
' effect after a restart, which a message box announces.
Partial Public Class Preferences
	Inherits System.Windows.Forms.Form

	Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Centers vertically, e.g. MainForm Top 100 and Height 600 with this form 400 high gives
		' 100 + 300 - 200 = 200; the same formula centers horizontally below.
		Me.Top = System.Convert.ToInt32(MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2))
		Me.Left = System.Convert.ToInt32(MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2))

		' Row 0 of the grid holds the column headers; any UILanguage value other than "english"
		' gets the German texts.
		If (UILanguage = "english") Then
			SfOutputDeviceNamesGrid(0, 1).Text = "Show"
			SfOutputDeviceNamesGrid(0, 2).Text = "Original Name"
			SfOutputDeviceNamesGrid(0, 3).Text = "Display Name"
		Else
			SfOutputDeviceNamesGrid(0, 1).Text = "Zeigen"
			SfOutputDeviceNamesGrid(0, 2).Text = "Originalname"
			SfOutputDeviceNamesGrid(0, 3).Text = "Anzeigename"
		End If
	End Sub

	Private Sub Preferences_Activated(sender As Object, e As EventArgs) Handles Me.Activated
		' Selects the combo item whose text equals MTCFrameRate as a string; if no item matches,
		' the current selection is left unchanged.
		For I As Integer = 0 To cmbMTCFrameRate.Items.Count - 1
			If cmbMTCFrameRate.Items.Item(I).ToString = CStr(MTCFrameRate) Then
				cmbMTCFrameRate.SelectedIndex = I
				Exit For
			End If
		Next
	End Sub

	Private Sub Preferences_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Select Case e.KeyValue
			' Digit keys 1 to 9 are swallowed here and never reach MainForm, while every other key
			' is passed to MainForm_KeyDown.
			Case Keys.D1 To Keys.D9 : e.Handled = True
			Case Else : MainForm.MainForm_KeyDown(sender, e)
		End Select
		Select Case e.Modifiers
			Case Keys.Shift
				Select Case e.KeyCode
					Case Keys.F
					Case Keys.C
				End Select
			Case Keys.Control
			Case Keys.Alt
		End Select
	End Sub

	Private Sub Preferences_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		' Key releases are always forwarded, including those of digits whose KeyDown was
		' swallowed.
		MainForm.MainForm_KeyUp(sender, e)
	End Sub

	Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
		SavePathSelections()
		Me.Hide()
	End Sub

	Private Sub chkAlwaysOnTop_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
		Me.TopMost = chkAlwaysOnTop.Checked
		My.Computer.Registry.SetValue(
			"HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface",
			"PreferencesAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))
	End Sub

	Private Sub rbtnTouchscreenNumbersAndNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnTouchscreenNumbersAndNames.Click
		' Each of the 32 play buttons, numbered from 1, gets the file name extracted from the
		' sound loaded in its slot of Preset_TempBuffer.
		For I As Short = 1 To 32
			Touchscreen.SetPlayButtonSoundname(I, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(I), False))
		Next
	End Sub

	Private Sub rbtnTouchscreenNamesOnly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnTouchscreenNamesOnly.Click
		For I As Short = 1 To 32
			Touchscreen.SetPlayButtonSoundname(I, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(I), False))
		Next
	End Sub

	Private Sub rbtnTouchscreenResolution800_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnTouchscreenResolution800.Click
		' A Click can arrive on a button that did not end up checked, so the size is applied only
		' for the checked one.
		If Not rbtnTouchscreenResolution800.Checked Then Exit Sub
		Touchscreen.Width = 800
		Touchscreen.Height = 600
	End Sub

	Private Sub rbtnTouchscreenResolution1024_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnTouchscreenResolution1024.Click
		If Not rbtnTouchscreenResolution1024.Checked Then Exit Sub
		Touchscreen.Width = 1024
		Touchscreen.Height = 768
	End Sub

	Private Sub rbtnTouchscreenResolutionUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnTouchscreenResolutionUser.Click
		If Not rbtnTouchscreenResolutionUser.Checked Then Exit Sub
		' Empty or non-numeric text exits silently, and a width set before it stays applied.
		On Error GoTo ErrorHandler
		Touchscreen.Width = Convert.ToInt32(txtTouchscreenWidth.Text)
		Touchscreen.Height = Convert.ToInt32(txtTouchscreenHeight.Text)
		Exit Sub
ErrorHandler:
	End Sub

	Private Sub btnTouchscreenChangeFont_Click(ByVal sender As Object, ByVal e As EventArgs)
	End Sub

	Private Sub cmbTouchScreenPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTouchScreenPosition.SelectedIndexChanged
		On Error GoTo ErrorHandler
		Select Case cmbTouchScreenPosition.SelectedIndex
			' Position 0 puts the window at the left edge, position 1 at x equal to the primary
			' working-area width (e.g. 1920, just right of the primary screen), and position 2
			' enables the pixel box for manual entry through cmdTouchScreenPixelSet.
			Case 0 : Touchscreen.Left = 0 : txtTouchScreenPixel.Enabled = False : txtTouchScreenPixel.Text = "0"
			Case 1 : Touchscreen.Left = Screen.PrimaryScreen.WorkingArea.Width : txtTouchScreenPixel.Enabled = False : txtTouchScreenPixel.Text = CStr(Screen.PrimaryScreen.WorkingArea.Width)
			Case 2 : txtTouchScreenPixel.Enabled = True
		End Select
		Exit Sub
ErrorHandler:
	End Sub

	Private Sub cmdTouchScreenPixelSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTouchScreenPixelSet.Click
		On Error GoTo ErrorHandler
		' Val reads only leading numeric text, so "300px" gives 300 and text with no leading
		' number gives 0.
		Dim TempPixelnumber As Integer = Val(txtTouchScreenPixel.Text)
		Touchscreen.Left = TempPixelnumber
		Exit Sub
ErrorHandler:
	End Sub

	Private Sub AudioEngineChangeWarning(ByVal sender As Object, ByVal e As EventArgs) Handles _
		rbtnDirectSoundDriver.Click,
		rbtnASIODriver.Click,
		rbtnWASAPIDriver.Click
		If (UILanguage = "english") Then
			MessageBox.Show("The Audio Engine will be changed after restarting Teatro!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Audio Ausgabe wird nach dem Neustart von Teatro geändert!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub

	Private Sub btnASIOPanel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnASIOPanel.Click
		' Opens the ASIO control panel once per device index from 0 to count - 1, so none opens
		' when the count is zero.
		For I As Integer = 0 To ZENNENO.ZENNENO_SoundDeviceCount - 1
			MainForm.ADJS.ASIO.ControlPanelDisplay(CShort(I))
		Next
	End Sub

	Private Sub SampleRateSetting(sender As Object, e As EventArgs) Handles rbtnSampleRate96.Click, rbtnSampleRate88.Click, rbtnSampleRate48.Click, rbtnSampleRate44.Click
		' The first checked button sets the rate; if none is checked, ADJS_SampleRate keeps its
		' value but the restart notice still appears.
		If rbtnSampleRate44.Checked Then
			ADJS_SampleRate = 44100
		ElseIf rbtnSampleRate48.Checked Then
			ADJS_SampleRate = 48000
		ElseIf rbtnSampleRate88.Checked Then
			ADJS_SampleRate = 88200
		ElseIf rbtnSampleRate96.Checked Then
			ADJS_SampleRate = 96000
		End If
		If (UILanguage = "english") Then
			MessageBox.Show("The Sample Rate will be changed after restarting Teatro!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Sample Rate wird nach dem Neustart von Teatro geändert!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub

End Class
