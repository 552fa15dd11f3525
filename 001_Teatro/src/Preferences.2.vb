' Event handlers and helpers behind the preferences form, which push each setting the user changes
' straight into shared state. Sound-engine choices (buffer size, fade-in time, click prevention,
' load delay), folder and external program paths, language, tooltips, license key import and the
' output-device naming grid are covered. A buffer size change on WDM closes and reloads every
' loaded channel, while on WASAPI it stops playback and restarts the devices. Paths and device
' assignments are written to per-user registry keys: SavePathSelections stores the folder values,
' and SaveSoundDeviceAssignment rebuilds the assignment key for whichever engine is active, then
' refreshes the preview list, the main grid outputs and the selected channel's output display.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Media
Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports AudioDjStudio
Imports C1.C1Zip
Imports AudioSoundEditorF4

Partial Public Class Preferences
    Inherits System.Windows.Forms.Form

#Region "Form Load - Sound Engine"

    ''' <summary>
    ''' Applies a new buffer size picked from the shared WDM/WASAPI combo box, but only when it
    ''' differs from the active engine's current size. Picking the same value, such as 512 while the
    ''' size is already 512, returns at once without touching any channel.
    ''' </summary>
    Private Sub cmbWDMBufferSize_DropDownClosed(sender As Object, e As EventArgs) Handles cmbDSWASAPIBufferSize.DropDownClosed

        ' Closing the drop-down without choosing an item leaves SelectedIndex at -1, and reading
        ' Items(-1) below would throw.
        If cmbDSWASAPIBufferSize.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Only WDM and WASAPI are handled here; under ASIO this combo is disabled by
        ' LockSoundEngineOptions, so the handler does nothing for any other engine string.
        If FENNEVIA.ADJS_AudioEngine = "WDM" Then

            If CShort(cmbDSWASAPIBufferSize.Items(cmbDSWASAPIBufferSize.SelectedIndex)) = ROSWDM.ROSWDM_BufferSize Then
                Exit Sub
            Else
                ROSWDM.ROSWDM_BufferSize = CShort(cmbDSWASAPIBufferSize.Items(cmbDSWASAPIBufferSize.SelectedIndex))
                ' The new size goes to the player's BufferLength and to the WDM update timing, so
                ' both agree before the sounds are reopened with it.
                MainForm.ADJS.BufferLength = ROSWDM.ROSWDM_BufferSize

                Audio.Set_WDMBufferUpdateTime(ROSWDM.ROSWDM_BufferSize)

                If UILanguage = "english" Then Message.lblMessage.Text = "Changing buffersize - please wait ..."
                If UILanguage = "deutsch" Then Message.lblMessage.Text = "Puffergrösse wird geändert - bitte warten ..."
                ' Refresh forces the "please wait" window to paint now, because the reload loop
                ' below runs on the UI thread and would otherwise block the paint.
                Message.Show()
                Message.Refresh()

                ' Every channel from 1 to the configured channel count is closed and reopened so
                ' it picks up the new buffer. Channels with nothing loaded are skipped.
                For x As Short = 1 To FENNEVIA.ADJS_AudioChannels
                    If FENNEVIA.ADJS_SoundIsLoaded(x) Then
                        FENNEVIA.ADJS_CloseSound(x)

                        ' "-" marks a preset slot with no file, so such a channel stays closed
                        ' after being closed above.
                        If Presets.Preset_TempBuffer.LoadedSoundFile(x) <> "-" Then
                            FENNEVIA.ADJS_LoadSound(x, Presets.Preset_TempBuffer.LoadedSoundFile(x))

                            ' Restores the channel's end-of-sound chaining after the reload, since
                            ' closing the sound dropped its previous state.
                            Audio.EndOfSound_Chain(x, True)
                        End If
                    End If
                Next

                ' Keeps the message visible for half a second before closing it, so even a quick
                ' reload shows the notice briefly.
                Main.Wait(500)
                Message.Close()
            End If

        ElseIf FENNEVIA.ADJS_AudioEngine = "WASAPI" Then

            If CShort(cmbDSWASAPIBufferSize.Items(cmbDSWASAPIBufferSize.SelectedIndex)) = ROSWASAPI.ROSWASAPI_BufferSize Then
                Exit Sub
            Else
                ROSWASAPI.ROSWASAPI_BufferSize = CShort(cmbDSWASAPIBufferSize.Items(cmbDSWASAPIBufferSize.SelectedIndex))

                If UILanguage = "english" Then Message.lblMessage.Text = "Changing buffersize - please wait ..."
                If UILanguage = "deutsch" Then Message.lblMessage.Text = "Puffergrösse wird geändert - bitte warten ..."
                Message.Show()
                Message.Refresh()

                ' Order matters: all channels from 0 to the channel count are stopped first, then
                ' the devices are stopped, and only then restarted with the new size. Restarting a
                ' device while it is still playing is never attempted here.
                Audio.PanicStop(0, FENNEVIA.ADJS_AudioChannels)

                ROSWASAPI.StopWASAPIDevices(ROSWASAPI.ROSWASAPI_SoundDeviceCount, True)

                ROSWASAPI.StartWASAPIDevices(ROSWASAPI.ROSWASAPI_SoundDeviceCount, ROSWASAPI.ROSWASAPI_BufferSize)

                Message.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Switches which buffer controls can be edited to suit the engine: ASIO uses its own control
    ''' panel, while WDM and WASAPI use the size fields on this form. Any other engine string leaves
    ''' every control as it was, because there is no Case Else.
    ''' </summary>
    Sub LockSoundEngineOptions(ByVal engine As String)
        SystemMessages.AddSystemMessage("Locking engine options...", "System")

        Select Case engine

            Case "ASIO"
                btnASIOPanel.Enabled = True
                txtASIOPanel.Enabled = True
                txtDSBufferSize.Enabled = False
                cmbDSWASAPIBufferSize.Enabled = False

            Case "WDM", "WASAPI"
                btnASIOPanel.Enabled = False
                txtASIOPanel.Enabled = False
                txtDSBufferSize.Enabled = True
                cmbDSWASAPIBufferSize.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' The combo items are millisecond values; the choice is stored and passed on as the smoothing
    ''' length only while audio is enabled, so changes made with audio off are not stored.
    ''' </summary>
    Private Sub cmbRampUpTime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFadeInTime.SelectedIndexChanged
        If FENNEVIA.ADJS_AudioEnabled Then
            FENNEVIA.ADJS_RampUpTime = CInt(cmbFadeInTime.Items(cmbFadeInTime.SelectedIndex))   'in msec
            FENNEVIA.ADJS_SetSmoothingTimeLength(FENNEVIA.ADJS_RampUpTime)
        End If
    End Sub

#End Region

#Region "Form Load - Audio Options"

    ''' <summary>
    ''' Applies the chosen dB level to channels 1 to 64 after confirmation, then makes it the
    ''' default for later channels.
    ''' </summary>
    Private Sub btnSetDefaultVolume_Click(sender As Object, e As EventArgs) Handles btnSetDefaultVolume.Click
        Dim Result As DialogResult

        If UILanguage = "english" Then
            Result = MessageBox.Show("Set the level of all 64 channels to " + updDefaultVolume.Value.ToString + "dB?", "Default channel volume", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        Else
            Result = MessageBox.Show("Sollen alle 64 Kanäle auf " + updDefaultVolume.Value.ToString + "dB gesetzt werden?", "Vorgabe Kanallautstärke", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        End If

        ' With OKCancel, closing the box with its close button also returns Cancel, so that path
        ' leaves every channel unchanged as well.
        If Result = DialogResult.Cancel Then
            Exit Sub
        End If

        For x As Short = 1 To 64
            ' Both the audio level and the grid's volume column are set for each channel, so the
            ' grid shows what is actually playing.
            Audio.SetVolume(x, CSng(updDefaultVolume.Value))
            SfGridWrite.Set_Volume(x, CSng(updDefaultVolume.Value))
        Next

        ' Only the knob of the currently selected channel is redrawn, because it is the only one
        ' shown.
        MouseKnob.SetVolumeKnob(Main.SelectedChannel)
        Audio.DefaultChannelVolume = CSng(updDefaultVolume.Value)
    End Sub

    Private Sub chkSwapRearAndCenterSpeakers_Click(sender As Object, e As EventArgs) Handles chkSwapRearAndCenterSpeakers.Click
        ' Calls the swap for indices 0 through 64 (65 calls) on every click, whatever the new
        ' checked state is.
        For y As Short = 0 To 64
            FENNEVIA.ADJS_Swap_Rear_And_Center_Speakers(y)
        Next
    End Sub

    Private Sub updCuePointdB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles updCuePointdB.KeyPress
        ' Typing into the dB box is blocked, so its value changes only through the arrows or the
        ' mouse.
        e.Handled = True
    End Sub

    Private Sub updCuePointdB_GotFocus(sender As Object, e As EventArgs) Handles updCuePointdB.GotFocus
        ' Disabling the focused control makes WinForms move focus to the next control; enabling it
        ' again right away leaves the box usable but without keyboard focus.
        updCuePointdB.Enabled = False
        updCuePointdB.Enabled = True
    End Sub


    Private Sub updDefaultVolume_KeyPress(sender As Object, e As KeyPressEventArgs) Handles updDefaultVolume.KeyPress
        e.Handled = True
    End Sub


    Private Sub updDefaultVolume_GotFocus(sender As Object, e As EventArgs) Handles updDefaultVolume.GotFocus
        updDefaultVolume.Enabled = False
        updDefaultVolume.Enabled = True
    End Sub


    ''' <summary>
    ''' Checked starts the main form's SoundStopTimer at a 50 ms interval and sets Audio.ClickFix;
    ''' unchecked stops the timer and clears the flag. The two branches cover both states, so the
    ''' flag and the timer always end up agreeing.
    ''' </summary>
    Private Sub chkClickFix(sender As Object, e As EventArgs) Handles chkPreventClicks.Click
        If (chkPreventClicks.Checked) Then
            With MainForm
                .SoundStopTimer.Interval = 50
                .SoundStopTimer.Enabled = True
                .SoundStopTimer.Start()
            End With
            Audio.ClickFix = True
        ElseIf (Not (chkPreventClicks.Checked)) Then
            MainForm.SoundStopTimer.Stop()
            MainForm.SoundStopTimer.Enabled = False
            Audio.ClickFix = False
        End If
    End Sub

    Private Sub cmbSoundLoadDelay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSoundLoadDelay.SelectedIndexChanged
        ' Item text is a number of milliseconds; CInt throws if an item is not numeric.
        Audio.LoadDelayTime = CInt(cmbSoundLoadDelay.Items(cmbSoundLoadDelay.SelectedIndex))  'in ms
        ' The same Enabled toggle as the up/down boxes, used here to take focus away from the
        ' combo once a choice is made.
        cmbSoundLoadDelay.Enabled = False
        cmbSoundLoadDelay.Enabled = True
    End Sub

    Private Sub chkActivateSoundLoadDelay_Click(sender As Object, e As EventArgs) Handles chkLoadSoundsDelayed.Click
        Audio.UseLoadDelay = chkLoadSoundsDelayed.Checked
    End Sub

    Private Sub updEndSignalRange_KeyPress(sender As Object, e As KeyPressEventArgs) Handles updEndSignalRange.KeyPress
        e.Handled = True
    End Sub


    Private Sub updEndSignalRange_GotFocus(sender As Object, e As EventArgs) Handles updEndSignalRange.GotFocus
        updEndSignalRange.Enabled = False
        updEndSignalRange.Enabled = True
    End Sub

#End Region

#Region "Directory Buttons"

    ''' <summary>
    ''' These check boxes copy their state straight into SfGridSetup flags, which take effect the
    ''' next time the grid reads them.
    ''' </summary>
    Private Sub chkNoGridUpdates_Click(sender As Object, e As EventArgs) Handles chkNoGridUpdates.Click
        SfGridSetup.AdvancedSetting_NoGridUpdatesOnRecall = chkNoGridUpdates.Checked
    End Sub

    Private Sub chkActivateSoundlist_Click(sender As Object, e As EventArgs) Handles chkActivateSoundlist.Click
        SfGridSetup.AdvancedSetting_ActivateSoundlists = chkActivateSoundlist.Checked
    End Sub

    Private Sub chkSelectChannel_Click(sender As Object, e As EventArgs) Handles chkSelectChannel.Click
        SfGridSetup.AdvancedSetting_SelectChannel = chkSelectChannel.Checked
    End Sub

    Private Sub chkCloseDropdowns_Click(sender As Object, e As EventArgs) Handles chkCloseDropdowns.Click
        SfGridSetup.AdvancedSetting_CloseDropdowns = chkCloseDropdowns.Checked
    End Sub

    Private Sub chkPixelScrolling_Click(sender As Object, e As EventArgs) Handles chkPixelScrolling.Click
        SfGridWrite.Switch_Scrolling(chkPixelScrolling.Checked)
    End Sub

    ''' <summary>
    ''' Unchecking rewrites column 0 of rows 1 to 64 with plain channel numbers; checking hands the
    ''' rows to SfGridWrite, which adds the plus marks, with arguments True and 1.
    ''' </summary>
    Private Sub chkAddPlusCharacterToChannelnumber_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddPlusCharacterToChannelnumber.CheckedChanged
        If Not chkAddPlusCharacterToChannelnumber.Checked Then

            For x As Short = 1 To 64
                MainForm.SfGrid(x, 0).Text = x.ToString
            Next
        Else

            SfGridWrite.AddPlusCharacterToChannelnumber(True, 1)
        End If
    End Sub

    Private Sub btnSelectSoundDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectSoundDirectory.Click
        ' The same FolderDialog serves every folder button, so each button sets
        ' ShowNewFolderButton itself instead of relying on an earlier call.
        FolderDialog.ShowNewFolderButton = True

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SoundDirectory = FolderDialog.SelectedPath
            ' Writing the text box fires its TextChanged handler below, which stores the same path
            ' in the global again; the direct assignment and the handler always agree.
            txtFoldersSoundDirectory.Text = FolderDialog.SelectedPath
        End If
    End Sub


    Private Sub btnSelectPlaylistDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectPlaylistDirectory.Click
        FolderDialog.ShowNewFolderButton = True

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PlaylistDirectory = FolderDialog.SelectedPath
            txtFoldersPlaylistDirectory.Text = FolderDialog.SelectedPath
        End If
    End Sub


    Private Sub btnSelectVSTDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectVSTDirectory.Click
        FolderDialog.ShowNewFolderButton = True

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            VSTEffectsDirectory = FolderDialog.SelectedPath
            txtFoldersVSTEffectsDirectory.Text = FolderDialog.SelectedPath
        End If
    End Sub

    Private Sub btnSelectLogFileDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectLogFileDirectory.Click
        FolderDialog.ShowNewFolderButton = True

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LogFileDirectory = FolderDialog.SelectedPath
            txtFoldersLogFileDirectory.Text = FolderDialog.SelectedPath
        End If
    End Sub

    Private Sub btnSelectChannelLayoutDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectChannelLayoutDirectory.Click
        FolderDialog.ShowNewFolderButton = True

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ChannelLayoutDirectory = FolderDialog.SelectedPath
            txtFoldersChannelLayoutDirectory.Text = FolderDialog.SelectedPath
        End If
    End Sub


    Private Sub btnSelectExternalWaveEditor_Click(sender As Object, e As EventArgs) Handles btnSelectExternalWaveEditor.Click
        Dim ProgramsPath As String
        Dim WaveEditor As String

        ' GetFilename is started in the Program Files folder with an *.exe filter. An empty result
        ' means nothing was chosen, and then the stored path is kept.
        ProgramsPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        WaveEditor = GetFilename(ProgramsPath, "*.exe")

        If WaveEditor <> "" Then
            ExternalWaveEditorPath = WaveEditor
            txtFoldersExternalWaveEditorPath.Text = WaveEditor
        End If
    End Sub

    Private Sub btnSelectExternalExternalApp_Click(sender As Object, e As EventArgs) Handles btnSelectExternalExternalApp.Click
        Dim ProgramsPath As String
        Dim MsOffice As String

        ProgramsPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        ' Uses the same executable picker as the wave editor button, but the result goes to
        ' ExternalExcelAppPath.
        MsOffice = GetFilename(ProgramsPath, "*.exe")

        If MsOffice <> "" Then
            ExternalExcelAppPath = MsOffice
            txtFoldersExternalExcelAppPath.Text = MsOffice
        End If
    End Sub


    ''' <summary>
    ''' Typing a path by hand updates the global on every keystroke, so the value stored is whatever
    ''' the box holds when SavePathSelections later runs.
    ''' </summary>
    Private Sub txtFoldersSoundDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersSoundDirectory.TextChanged
        SoundDirectory = txtFoldersSoundDirectory.Text
    End Sub

    Private Sub txtFoldersPlaylistDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersPlaylistDirectory.TextChanged
        PlaylistDirectory = txtFoldersPlaylistDirectory.Text
    End Sub

    Private Sub txtFoldersVSTEffectsDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersVSTEffectsDirectory.TextChanged
        VSTEffectsDirectory = txtFoldersVSTEffectsDirectory.Text
    End Sub


    Private Sub txtFoldersLogFileDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersLogFileDirectory.TextChanged
        LogFileDirectory = txtFoldersLogFileDirectory.Text
    End Sub

    Private Sub txtFoldersChannelLayoutDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersChannelLayoutDirectory.TextChanged
        ChannelLayoutDirectory = txtFoldersChannelLayoutDirectory.Text
    End Sub

    Private Sub txtFoldersExternalWaveEditorPath_TextChanged(sender As Object, e As EventArgs) Handles txtFoldersExternalWaveEditorPath.TextChanged
        ExternalWaveEditorPath = txtFoldersExternalWaveEditorPath.Text
    End Sub


#End Region

#Region "Language"

    ''' <summary>
    ''' Writes the current folder and program path globals as string values under the current user's
    ''' Folders key. Nothing is checked, so empty or missing folders are stored as they are.
    ''' </summary>
    Public Sub SavePathSelections()
        'Schreibt alle folder Strings in die Registry
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Folders")
        ' Value names are what the loading side must read back; two differ from their variables,
        ' VSTDirectory for VSTEffectsDirectory and ExternalExcelApplicationPath for
        ' ExternalExcelAppPath.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "SoundDirectory", SoundDirectory)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "PlaylistDirectory", PlaylistDirectory)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "VSTDirectory", VSTEffectsDirectory)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "LogFileDirectory", LogFileDirectory)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ChannelLayoutDirectory", ChannelLayoutDirectory)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ExternalWaveEditorPath", ExternalWaveEditorPath)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ExternalExcelApplicationPath", ExternalExcelAppPath)
    End Sub


    ''' <summary>
    ''' Only UILanguage changes here; the notice is shown in the language just chosen, and labels
    ''' already on screen keep their text until restart.
    ''' </summary>
    Private Sub ChangeLanguage(sender As Object, e As EventArgs) Handles rbtnDeutsch.Click, rbtnEnglish.Click
        ' Wird erst nach Neustart in Kraft gesetzt
        If rbtnDeutsch.Checked Then
            UILanguage = "deutsch"
        Else
            UILanguage = "english"
        End If

        If UILanguage = "english" Then
            MessageBox.Show("The language will be changed after restarting Teatro!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Sprache wird nach dem Neustart von Teatro geändert!", "Teatro", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region " Tooltips "

    ' Makes balloon hints in Teatro ON/OFF
    Private Sub chkShowTooltips_Click(sender As Object, e As EventArgs) Handles chkShowTooltips.Click
        Switch_Tooltips(chkShowTooltips.Checked)
    End Sub

    ''' <summary>
    ''' Turns hints on or off across the program in two steps: first the Active flag of each form's
    ''' tooltip component, then each form's own setter, which assigns the per-control hints.
    ''' </summary>
    Sub Switch_Tooltips(ByVal state As Boolean)
        PreferencesToolTip.Active = state
        MainForm.MainToolTip.Active = state
        AudioEditor.EditorToolTip.Active = state
        SoundPreviewSearch.SoundPreviewSearchToolTip.Active = state
        Archive.ArchivingToolTip.Active = state

        MainForm.Set_Mainform_Tooltips(state)
        Archive.Set_Archive_Tooltips(state)
        AudioEditor.Set_AudioEditor_Tooltips(state)
        CueList.Set_CueList_Tooltips(state)
        CDRipping.Set_CDRipping_Tooltips(state)
        SoundPreviewSearch.Set_SoundPreviewSearch_Tooltips(state)
    End Sub

#End Region

#Region "import LicenseKey File"

    Private Sub btnLoadLicenseKey_Click(sender As Object, e As EventArgs) Handles btnLoadLicenseKey.Click
        OpenFileDialog.Filter = "Key Files (*.key)|*.key|All files (*.*)|*.*"
        OpenFileDialog.InitialDirectory = DesktopPath
        OpenFileDialog.FileName = ""

        If UILanguage = "english" Then
            OpenFileDialog.Title = "Open Keyfile..."  'language
        Else
            OpenFileDialog.Title = "Key Datei öffnen..."   'language
        End If

        ' Styling of common dialogs is switched off only while the file dialog is open, then
        ' switched back on, whatever the result of the dialog.
        VisualStyler_CommonDialogs(False)

        Dim Result As DialogResult = OpenFileDialog.ShowDialog()

        VisualStyler_CommonDialogs(True)

        ' Only a confirmed choice passes the file to the key loader; Cancel leaves the license
        ' state untouched.
        If Result = DialogResult.OK Then
            SevLock_LoadKeyFile(OpenFileDialog.FileName)
        End If
    End Sub

#End Region

#Region " Device Grid "

    Private Sub SfOutputDeviceNamesGrid_ResizingColumns(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridResizingColumnsEventArgs) Handles SfOutputDeviceNamesGrid.ResizingColumns
        ' Cancels any resize whose leftmost column is 1, so the Show check box column keeps its
        ' width.
        If e.Columns.Left = 1 Then e.Cancel = True
    End Sub

    Private Sub SfOutputDeviceNamesGrid_CurrentCellKeyDown(sender As Object, e As KeyEventArgs) Handles SfOutputDeviceNamesGrid.CurrentCellKeyDown
        Select Case e.KeyCode

            ' Enter commits the cell edit at once; the other listed keys have empty cases, so they
            ' get no extra handling here.
            Case Keys.Enter
                SfOutputDeviceNamesGrid.CurrentCell.EndEdit()

            Case Keys.Back
            Case Keys.Left
            Case Keys.Right
            Case Keys.Delete
        End Select
    End Sub

    Private Sub btnDeviceNamesSave_Click(sender As Object, e As EventArgs) Handles btnDeviceNamesSave.Click

        Dim AtLeastOne As Boolean = False
        ' Rows start at 1 because row 0 holds the headers; column 1 holds each device's Show check
        ' box.
        For x = 1 To SfOutputDeviceNamesGrid.RowCount
            If CBool(SfOutputDeviceNamesGrid(x, 1).CellValue) = True Then
                AtLeastOne = True
                Exit For
            End If
        Next

        ' Saving is refused while no device is shown, so the main output list never ends up empty
        ' through this button.
        If AtLeastOne = False Then
            If UILanguage = "english" Then
                MessageBox.Show("At least one device must be selected in the 'Show' column!", "Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Mindestens ein Ausgangsgerät muss in der 'Zeigen' Spalte ausgewählt sein!", "Auswahl Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        Else
            SaveSoundDeviceAssignment()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the registry key of the active engine from the device grid and refreshes every list
    ''' that shows device names. Row a+1 of the grid belongs to device index a: column 1 is the Show
    ''' flag, column 2 the original name and column 3 the display name.
    ''' </summary>
    Public Sub SaveSoundDeviceAssignment()
        Dim a As Integer = 0

        cmbPreviewOutputDevice.Items.Clear()

        If FENNEVIA.ADJS_AudioEngine = "ASIO" Then

            ' Deleting the key first removes the entries of devices no longer present; the False
            ' argument stops DeleteSubKey from throwing when the key does not exist yet.
            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\ASIO Sound Device Assignment", False)
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\ASIO Sound Device Assignment")

            Dim regpath As String
            Dim RegStrings() As String
            regpath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\ASIO Sound Device Assignment"

            For a = 0 To ZENNENO.ZENNENO_ChannelPairName.Count - 1

                ZENNENO.ZENNENO_SoundDeviceDisplayName(a) = SfOutputDeviceNamesGrid(a + 1, 3).Text

                If CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = True Then
                    ZENNENO.ZENNENO_SoundDeviceDisplayState(a) = True
                ElseIf CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = False Then
                    ZENNENO.ZENNENO_SoundDeviceDisplayState(a) = False
                End If

                ' Stored as a multi-string value "ASIO Device n" holding the Show flag as text and
                ' the display name, for example "ASIO Device 0" = {"True", "Stage L"}.
                RegStrings = {ZENNENO.ZENNENO_SoundDeviceDisplayState(a).ToString, ZENNENO.ZENNENO_SoundDeviceDisplayName(a)}
                My.Computer.Registry.SetValue(regpath, "ASIO Device " & a, RegStrings)
                cmbPreviewOutputDevice.Items.Add(ZENNENO.ZENNENO_SoundDeviceDisplayName(a))
            Next

            ' The device hash is saved beside the entries, so it is written together with the list
            ' it belongs to.
            My.Computer.Registry.SetValue(regpath, "ASIOSoundDevicesHash", ZENNENO.ZENNENO_SoundDevices_Hash.ToString)

            ' The preview device, main grid names and output list are refreshed only after every
            ' entry is saved, because they read the display names and flags just updated.
            ZENNENO.SetPreviewDeviceASIO()
            FillMainGridWithDisplayNamesASIO()
            Audio.FillMainOutputListASIO()
            Audio.ShowMainOutputDevice(Main.SelectedChannel)

        ElseIf FENNEVIA.ADJS_AudioEngine = "WDM" Then

            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\WDM Sound Device Assignment", False)
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\WDM Sound Device Assignment")

            Dim regpath As String
            Dim RegStrings() As String
            regpath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WDM Sound Device Assignment"

            For a = 0 To ROSWDM.ROSWDM_SoundDeviceName.Count - 1

                ' Unlike ASIO, WDM keeps the original device name from column 2 as well, so each
                ' entry has three strings: flag, original name and display name.
                ROSWDM.ROSWDM_SoundDeviceOriginalName(a) = SfOutputDeviceNamesGrid(a + 1, 2).Text
                ROSWDM.ROSWDM_SoundDeviceDisplayName(a) = SfOutputDeviceNamesGrid(a + 1, 3).Text

                If CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = True Then
                    ROSWDM.ROSWDM_SoundDeviceDisplayState(a) = True
                ElseIf CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = False Then
                    ROSWDM.ROSWDM_SoundDeviceDisplayState(a) = False
                End If

                RegStrings = {ROSWDM.ROSWDM_SoundDeviceDisplayState(a).ToString, ROSWDM.ROSWDM_SoundDeviceOriginalName(a), ROSWDM.ROSWDM_SoundDeviceDisplayName(a)}
                My.Computer.Registry.SetValue(regpath, "WDM Device " & a, RegStrings)
                cmbPreviewOutputDevice.Items.Add(ROSWDM.ROSWDM_SoundDeviceDisplayName(a))
            Next

            My.Computer.Registry.SetValue(regpath, "WDMSoundDevicesHash", ROSWDM.ROSWDM_SoundDevices_Hash.ToString)

            ROSWDM.SetPreviewDeviceWDM()
            FillMainGridWithDisplayNamesWDM()
            Audio.FillMainOutputListWDM()
            Audio.ShowMainOutputDevice(Main.SelectedChannel)

        ElseIf FENNEVIA.ADJS_AudioEngine = "WASAPI" Then

            ' WASAPI follows the same sequence as WDM: delete and recreate the key, save three
            ' strings per device, save the hash, then refresh the dependent lists.
            My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment", False)
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment")

            Dim regpath As String
            Dim RegStrings() As String
            regpath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment"

            For a = 0 To ROSWASAPI.ROSWASAPI_SoundDeviceName.Count - 1

                ROSWASAPI.ROSWASAPI_SoundDeviceOriginalName(a) = SfOutputDeviceNamesGrid(a + 1, 2).Text
                ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(a) = SfOutputDeviceNamesGrid(a + 1, 3).Text

                If CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = True Then
                    ROSWASAPI.ROSWASAPI_SoundDeviceDisplayState(a) = True
                ElseIf CBool(SfOutputDeviceNamesGrid(a + 1, 1).CellValue) = False Then
                    ROSWASAPI.ROSWASAPI_SoundDeviceDisplayState(a) = False
                End If

                RegStrings = {ROSWASAPI.ROSWASAPI_SoundDeviceDisplayState(a).ToString, ROSWASAPI.ROSWASAPI_SoundDeviceOriginalName(a), ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(a)}
                My.Computer.Registry.SetValue(regpath, "WASAPI Device " & a, RegStrings)
                cmbPreviewOutputDevice.Items.Add(ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(a))
            Next

            My.Computer.Registry.SetValue(regpath, "WASAPISoundDevicesHash", ROSWASAPI.ROSWASAPI_SoundDevices_Hash.ToString)

            ROSWASAPI.SetPreviewDeviceWASAPI()
            FillMainGridWithDisplayNamesWASAPI()
            Audio.FillMainOutputListWASAPI()
            Audio.ShowMainOutputDevice(Main.SelectedChannel)

        End If
    End Sub

    ''' <summary>
    ''' Builds the main grid's output choices from the ASIO devices marked as shown, then relabels
    ''' each channel's output with its device's display name.
    ''' </summary>
    Public Sub FillMainGridWithDisplayNamesASIO()
        Dim j As Integer

        SfGridSetup.SfGridOutputCollection.Clear()

        For j = 0 To ZENNENO.ZENNENO_SoundDeviceDisplayName.Count - 1
            If ZENNENO.ZENNENO_SoundDeviceDisplayState(j) = True Then
                ' Names are read from grid column 3 rather than from the stored display names, so
                ' unsaved edits in the grid also reach this list.
                SfGridSetup.SfGridOutputCollection.Add(SfOutputDeviceNamesGrid(j + 1, 3).Text)
            End If
        Next

        ' When no device is marked as shown, device 0 is added and its Show box in row 1 is
        ' ticked, so the output collection is never empty.
        If SfGridSetup.SfGridOutputCollection.Count = 0 Then
            SfGridSetup.SfGridOutputCollection.Add(ZENNENO.ZENNENO_SoundDeviceDisplayName(0))
            SfOutputDeviceNamesGrid(1, 1).CellValue = True
        End If

        ' For each channel 1 to 64, the first device whose channel pair name equals the name
        ' stored in the preset sets the channel's output. For example, if channel 5 stored
        ' ChannelPairName(2), it shows SoundDeviceDisplayName(2); a channel with no match keeps
        ' its current output.
        For i As Short = 1 To 64
            For j = 0 To ZENNENO.ZENNENO_ChannelPairName.Count - 1
                If Presets.Preset_TempBuffer.SoundDeviceName(i) = ZENNENO.ZENNENO_ChannelPairName(j) Then
                    SfGridWrite.Set_Output(i, ZENNENO.ZENNENO_SoundDeviceDisplayName(j))
                    Exit For
                End If
            Next
        Next
    End Sub

#End Region

End Class
