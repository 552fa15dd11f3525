' Keeps a log window that other parts of the program feed through AddSystemMessage, with
' timestamped entries filtered by a master switch and per-category menu toggles. Closing only
' hides the form, so the list keeps its entries between showings and callers can keep adding to
' it. The user can clear the list or save it as a text file.
Option Explicit On
Option Strict On
Option Infer On

Public Class SystemMessages
	Private DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

	Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
		Me.TopMost = chkAlwaysOnTop.Checked

		' Stores the choice as the Boolean's text, True or False, under the current user's
		' registry key.
		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface",
																	"SystemMessagesAlwaysOnTop",
																	CStr(chkAlwaysOnTop.Checked))
	End Sub

	Public Sub AddSystemMessage(text As String, category As String)
		If Not mnuEnabled.Checked Then Exit Sub

		'Limit list box to 10.000 items to avoid memory leaks and stuff like that
		If lstSystemMessages.Items.Count > 10000 Then
			' The whole list is emptied at once when it passes 10000 entries, so every earlier
			' message is lost rather than only the oldest ones.
			lstSystemMessages.Items.Clear()
		End If

		Select Case category
			Case "Audio Engine"
				If mnuAudioEngine.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case "Audio Engine Error"
				If mnuAudioEngineErrors.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case "System"
				If mnuSystem.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case "Preset Check"
				If mnuPresetCheck.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case "MIDI Monitor"
				If mnuMIDIMonitor.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case "Remote"
				If mnuRemote.Checked Then
					lstSystemMessages.Items.Add(Date.Now & ": " & text)
				End If
			Case Else
				' An unknown category logs this warning instead of the text, and no category
				' toggle can suppress it; only the master switch can.
				lstSystemMessages.Items.Add(Date.Now & ": Category identifier '" & category & "' unknown!")
		End Select

		Try
			' Selecting the last entry scrolls the list to the newest message, and any error from
			' doing so is ignored.
			lstSystemMessages.SelectedIndex = lstSystemMessages.Items.Count - 1
		Catch ex As Exception
		End Try
	End Sub

	Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
		lstSystemMessages.Items.Clear()
	End Sub

	Private Sub SystemMessages_Load(sender As Object, e As EventArgs) Handles Me.Load
		' Centres this form over MainForm. For example, MainForm Top 100 and Height 600 with this
		' form's Height 200 gives 100 + 300 - 100 = 300.
		Me.Top = CInt(MainForm.Top + MainForm.Height / 2 - Me.Height / 2)
		Me.Left = CInt(MainForm.Left + MainForm.Width / 2 - Me.Width / 2)
	End Sub

	Private Sub SystemMessages_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' Cancelling the close keeps this instance and its messages alive for later
		' AddSystemMessage calls.
		e.Cancel = True
		Me.Hide()
	End Sub

	Private Sub btnTR3Buffer_Click(sender As Object, e As EventArgs) Handles btnTR3Buffer.Click
		Call RS232Remotes.ShowBufferContent()
	End Sub

	Private Sub mnuSaveLog_Click(sender As Object, e As EventArgs) Handles mnuSaveLog.Click
		' The time stamp goes down to the second, so repeated saves suggest different default
		' names.
		Dim DefaultFileName As String = DesktopPath & "\System-Log " & Format(Date.Now, "yyyyMMdd-HHmmss") & ".txt"

		'Display Save File Dialog
		SaveFileDialog.InitialDirectory = DesktopPath
		SaveFileDialog.FileName = DefaultFileName
		SaveFileDialog.AddExtension = True
		SaveFileDialog.DefaultExt = "txt"
		SaveFileDialog.OverwritePrompt = True

		If UILanguage = "english" Then
			SaveFileDialog.Title = "Save Logfile..."
			SaveFileDialog.Filter = "Logfiles (*.txt)|*.txt|All files (*.*)|*.*"
		Else
			SaveFileDialog.Title = "Logdatei speichern..."
			SaveFileDialog.Filter = "Logdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
		End If
		SaveFileDialog.FilterIndex = 1 'Select first filter by default

		' Visual styling is turned off while the dialog is open and turned back on once it closes.
		Call VisualStyler_CommonDialogs(False)
		Dim Result As DialogResult = SaveFileDialog.ShowDialog()
		Call VisualStyler_CommonDialogs(True)

		If Result = DialogResult.OK Then

			Dim sb As New System.Text.StringBuilder

			'Loop through the ListBox and append each item to the StringBuilder
			For Each item As Object In lstSystemMessages.Items
				sb.AppendLine(item.ToString)
			Next

			' Writes each entry on its own line and replaces any existing file of that name.
			System.IO.File.WriteAllText(SaveFileDialog.FileName, sb.ToString)
		End If
	End Sub
End Class
