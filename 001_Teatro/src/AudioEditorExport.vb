''' <summary>
''' Lets the user export the sound loaded in the editor to a WAV, AIFF or AAC file, choosing bit
''' depth, channels, sample rate and whether only the current waveform selection is written. On load
''' it reads the loaded file's properties and selection from the shared AudioEditor.ASE object and
''' preselects matching options. The Export button turns the chosen options into encoder settings on
''' that same object, asks for a target path through Export_Sound_Dialog, starts ExportToFile and
''' then shows AudioEditorProgress modally. Encoder settings are written to the shared object before
''' the path is chosen, so they remain even when the save dialog is cancelled.
''' </summary>
Public Class AudioEditorExport

    Private Sub AudioEditorExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' GetFileInfo returns text, so the Select Case blocks below compare strings such as "32"
        ' and "1" rather than numbers.
        Dim strBitsPerSample As String = AudioEditor.ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.esiBitsPerSample)
        Dim strStereo As String = AudioEditor.ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.esiFileChannels)
        Dim strSampleRate As String = AudioEditor.ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.esiSampleRate)

        Dim bSelection As Boolean = False
        Dim iStart As Integer = 0
        Dim iEnd As Integer = 0

        ' measure dialog position
        Me.Top = CInt(AudioEditor.Top + (AudioEditor.Height / 2) - (Me.Height / 2))
        ' Together with the line above this centers the dialog over the editor: editor Left 100,
        ' Width 800 and dialog Width 300 give 100 + 400 - 150 = 350.
        Me.Left = CInt(AudioEditor.Left + (AudioEditor.Width / 2) - (Me.Width / 2))

        ' set selection range
        AudioEditor.ASE.DisplayWaveformAnalyzer.GetSelection(bSelection, iStart, iEnd)
        ' GetSelection fills the three variables by reference. A selection whose start equals its
        ' end covers no samples and is treated as no selection, so only the full-export option
        ' stays available.
        If iStart = iEnd Then bSelection = False
        If bSelection = False Then
            ' set to full selection
            rbtnExportSelection.Enabled = False
            rbtnExportFull.Checked = True
        Else
            If bSelection = True Then
                ' select selection
                rbtnExportSelection.Enabled = True
                rbtnExportSelection.Checked = True
            End If
        End If

        ' set output format
        Select Case strBitsPerSample.Substring(0)
            Case "32"
                ' The WAV encode mode set here is set again from the radio buttons in
                ' btnExport_Click before exporting.
                AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem32bitsFloatingPoint
                Me.rbtn32bitsFloat.Checked = True
            Case "24"
                AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem24bitsFixedPoint
                Me.rbtn24bits.Checked = True
            ' Any bit depth other than "32" or "24", including "8", maps to 16-bit fixed point.
            Case Else
                AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem16bitsFixedPoint
                Me.rbtn16bits.Checked = True
        End Select
        Select Case strStereo.Substring(0)
            ' A channel count of "1" selects mono; every other value, including counts above two,
            ' selects stereo.
            Case "1" : Me.rbtnMono.Checked = True
            Case Else : Me.rbtnStereo.Checked = True
        End Select
        Select Case strSampleRate.Substring(0)
            Case "48000"
                Me.rbtn48000.Checked = True
            Case "96000"
                Me.rbtn96000.Checked = True
            ' Rates other than 48000 and 96000 preselect 44100, so a 22050 Hz file opens with
            ' 44100 checked.
            Case Else
                Me.rbtn44100.Checked = True
        End Select

        ' Output Format
        Select Case AudioEditor.ASE.GetFileType()
            ' Combo indexes 0, 1 and 2 stand for WAV, AIFF and AAC; btnExport_Click and
            ' cmbOutputFormats_SelectedIndexChanged use the same order. Assigning SelectedIndex
            ' raises SelectedIndexChanged when the index actually changes, so the bits-per-sample
            ' frame is enabled or disabled to match.
            Case AudioSoundEditor.enumFileTypes.soundfile_Wav
                cmbOutputFormats.SelectedIndex = 0
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efWav
            Case AudioSoundEditor.enumFileTypes.soundfile_Aif
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efAiff
                cmbOutputFormats.SelectedIndex = 1
            Case AudioSoundEditor.enumFileTypes.soundfile_Aac
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efAac
                cmbOutputFormats.SelectedIndex = 2
            ' Source types other than WAV, AIFF and AAC fall back to WAV.
            Case Else
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efWav
                cmbOutputFormats.SelectedIndex = 0

        End Select
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Dim iSampleRate As Integer
        Dim iStereo As Short
        Dim strOutputFile As String
        Dim strFileExtension As String = ""
        Dim bIncludeSelection As Boolean = False
        Dim iStart As Integer = 0
        Dim iEnd As Integer = 0

        ' Settings go onto the shared encoder object before the file name is asked for. If no
        ' format is selected, none of the cases runs and the extension stays empty.
        Select Case cmbOutputFormats.SelectedIndex
            Case 0
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efWav
                If Me.rbtn16bits.Checked Then
                    AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem16bitsFixedPoint
                ElseIf Me.rbtn24bits.Checked Then
                    AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem24bitsFixedPoint
                ElseIf Me.rbtn32bitsFloat.Checked Then
                    AudioEditor.ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.wem32bitsFloatingPoint
                End If
                strFileExtension = "wav"
            Case 1
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efAiff
                If Me.rbtn16bits.Checked Then
                    AudioEditor.ASE.EncodeFormats.AIFF.EncodeMode = AudioSoundEditor.enumAIFFEncodeModes.aiffem16bitsFixedPoint
                ElseIf Me.rbtn24bits.Checked Then
                    AudioEditor.ASE.EncodeFormats.AIFF.EncodeMode = AudioSoundEditor.enumAIFFEncodeModes.aiffem24bitsFixedPoint
                ElseIf Me.rbtn32bitsFloat.Checked Then
                    AudioEditor.ASE.EncodeFormats.AIFF.EncodeMode = AudioSoundEditor.enumAIFFEncodeModes.aiffem32bitsFloatingPoint
                End If
                strFileExtension = "aif"
            Case 2
                AudioEditor.ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.efAac
                ' AAC takes no bit depth from the form, which is why the bits-per-sample frame is
                ' disabled for index 2. The fixed mode and quality apply to every AAC export.
                AudioEditor.ASE.EncodeFormats.AAC.EncodeMode = AudioSoundEditor.enumAacEncodeModes.aacemTVBR
                AudioEditor.ASE.EncodeFormats.AAC.Quality = 100.0!
                strFileExtension = "aac"
        End Select

        ' get filename
        strOutputFile = Export_Sound_Dialog(AudioEditor.ASE_LoadedSoundName, strFileExtension)
        ' An empty string means the save dialog was not confirmed; the export form then stays
        ' open.
        If strOutputFile = "" Then Exit Sub

        'get samplingrate
        If rbtn44100.Checked = True Then
            iSampleRate = 44100
        ElseIf rbtn48000.Checked = True Then
            iSampleRate = 48000
        ElseIf rbtn96000.Checked = True Then
            iSampleRate = 96000
        End If

        'get stereo/mono
        If rbtnMono.Checked = True Then
            iStereo = 1
        ElseIf rbtnStereo.Checked = True Then
            iStereo = 2
        End If

        'get exporting range
        If rbtnExportFull.Checked = True Then
            ' The full range is sent as start 0 and end -1 instead of reading positions from the
            ' waveform.
            iStart = 0
            iEnd = -1
        ElseIf rbtnExportSelection.Checked = True Then
            ' The selection is read again at click time rather than reused from the load event.
            AudioEditor.ASE.DisplayWaveformAnalyzer.GetSelection(bIncludeSelection, iStart, iEnd)
        End If

        'export to file
        If UILanguage = "english" Then
            ' The progress dialog's label is filled before the export starts, so it is ready when
            ' that dialog is shown below.
            AudioEditorProgress.lblMessage.Text = "Exporting sound: " & strOutputFile
        Else
            AudioEditorProgress.lblMessage.Text = "Exportiere Sound: " & strOutputFile
        End If
        ' A non-zero result ends the handler early, leaving this form open and the unsaved-changes
        ' flag unchanged. On zero the flag is cleared.
        If AudioEditor.ASE.ExportToFile(iSampleRate, iStereo, 0, iStart, iEnd, strOutputFile) <> 0 Then Exit Sub

        'close export form and show progress dialog
        AudioEditor.ASE_SoundMustBeSaved = False
        ' Hiding first keeps this form off screen while the progress dialog runs modally; Close
        ' only executes after that dialog returns.
        Me.Hide()
        AudioEditorProgress.ShowDialog()
        Me.Close()
    End Sub
    Private Sub cmbOutputFormats_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutputFormats.SelectedIndexChanged

        ' Output Format
        Select Case cmbOutputFormats.SelectedIndex
            Case 0
                Me.frmBitsPerSample.Enabled = True
            Case 1
                Me.frmBitsPerSample.Enabled = True
            Case 2
                ' Only AAC disables the bit-depth choices; WAV and AIFF both read them on export.
                Me.frmBitsPerSample.Enabled = False
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Shows the save dialog starting in SoundDirectory with filename proposed and a filter for the
    ''' given extension. It returns the chosen full path, or an empty string when the user does not
    ''' confirm; on success SoundDirectory is updated.
    ''' </summary>
    Public Function Export_Sound_Dialog(ByVal filename As String, ByVal filetype As String) As String


        ' --------------------------------------------------------------------------------
        ' setup save file dialog
        SaveFileDialog.InitialDirectory = SoundDirectory
        SaveFileDialog.FileName = filename
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        ' With AddExtension and DefaultExt, a name typed without an extension gets filetype
        ' appended, e.g. song becomes song.wav for "wav".
        SaveFileDialog.AddExtension = True
        SaveFileDialog.DefaultExt = filetype

        ' --------------------------------------------------------------------------------
        ' language dependent filter
        If UILanguage = "english" Then
            SaveFileDialog.Title = "Save sound..."
            ' Only wav, aif and aac get a filter; any other filetype leaves the Filter from the
            ' previous call in place.
            Select Case filetype
                Case "wav" : SaveFileDialog.Filter = "Selected filetype for sound export is WAV (*.wav)|*.wav|All files (*.*)|*.*"
                Case "aif" : SaveFileDialog.Filter = "Selected filetype for sound export is AIFF (*.aif)|*.aif|All files (*.*)|*.*"
                Case "aac" : SaveFileDialog.Filter = "Selected filetype for sound export is AAC (*.aac)|*.aac|All files (*.*)|*.*"
            End Select
        Else
            SaveFileDialog.Title = "Sound speichern..."
            Select Case filetype
                Case "wav" : SaveFileDialog.Filter = "Ausgewählter Dateityp für den Sound Export ist WAV (*.wav)|*.wav|Alle Dateien (*.*)|*.*"
                Case "aif" : SaveFileDialog.Filter = "Ausgewählter Dateityp für den Sound Export ist AIFF (*.aif)|*.aif|Alle Dateien (*.*)|*.*"
                Case "aac" : SaveFileDialog.Filter = "Ausgewählter Dateityp für den Sound Export ist AAC (*.aac)|*.aac|Alle Dateien (*.*)|*.*"
            End Select
        End If


        ' --------------------------------------------------------------------------------
        ' set the first filter to be the active filter
        SaveFileDialog.FilterIndex = 1

        ' --------------------------------------------------------------------------------
        'SkinSoft.VisualStyler styles the dialog
        VisualStyler_CommonDialogs(False)

        ' --------------------------------------------------------------------------------
        ' opens the dialog with the above config... 
        ' returns DialogResult.OK if a file is selected
        Dim res As System.Windows.Forms.DialogResult
        ' The styling switch is undone right after the dialog closes and before the result is
        ' checked, so it is restored on cancel too.
        res = SaveFileDialog.ShowDialog()

        ' --------------------------------------------------------------------------------
        'SkinSoft.VisualStyler restores the dialog
        VisualStyler_CommonDialogs(True)

        ' --------------------------------------------------------------------------------
        ' checks if dialog button was OK
        If res <> System.Windows.Forms.DialogResult.OK Then Return ""

        ' --------------------------------------------------------------------------------
        ' set new dir
        Export_Sound_Dialog = SaveFileDialog.FileName
        ' Assigning the function name sets the return value. The folder of the chosen path becomes
        ' the next InitialDirectory.
        SoundDirectory = ExtractPathname(Export_Sound_Dialog)

    End Function

End Class
