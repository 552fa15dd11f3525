Imports Teatro

''' <summary>The start path (Initialize_All, then the licence check's evaluation notice) and settings kept across a restart.</summary>
Public Class StartTests

    ''' <summary>
    ''' Every test calls Start before Run, and its assertions run inside the lambda handed to Run.
    ''' </summary>
    <Fact>
    Public Sub StartBuildsTheChannelGridAndThePlayers()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim grid = Global.Teatro.My.MyProject.Forms.MainForm.SfGrid
                              ' The channel grid is expected to hold exactly 64 rows once start-up
                              ' is done.
                              Assert.Equal(64, grid.RowCount)
                              Assert.True(Teatro.Audio.SoundCardInstalled())
                              ' The evaluation notice is found by its opening text among the
                              ' dialogs recorded during start-up.
                              Assert.Contains(ProgramThread.StartDialogs, Function(d) d.StartsWith("Unregistered Version: Teatro is not registered on this system!"))
                          End Sub)
    End Sub

    <Fact>
    Public Sub FolderChosenInPreferencesIsReadBackAtTheNextStart()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim kept = Teatro.Main.SoundDirectory
                              Try
                                  Teatro.Main.SoundDirectory = "/tmp/teatro-sounds"
                                  Global.Teatro.My.MyProject.Forms.Preferences.SavePathSelections()
                                  ' Blanking the folder in memory before the read means the
                                  ' asserted path can only come from the saved settings.
                                  Teatro.Main.SoundDirectory = ""
                                  Teatro.Registry.ReadSettingsFromRegistry()
                                  Assert.Equal("/tmp/teatro-sounds", Teatro.Main.SoundDirectory)
                              Finally
                                  ' The earlier folder is put back and saved again, so later
                                  ' starts read the value they had before this test.
                                  Teatro.Main.SoundDirectory = kept
                                  Global.Teatro.My.MyProject.Forms.Preferences.SavePathSelections()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub FadeInTimeSetInPreferencesIsReadBackAtTheNextStart()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim fade = Prefs.cmbFadeInTime
                              Dim kept = fade.SelectedIndex
                              Try
                                  fade.SelectedItem = "100"
                                  Teatro.Registry.WriteSettingsToRegistry()
                                  ' Both the combo box and the ramp-up time are reset first, so
                                  ' the read must restore both of them: the text "100" and the
                                  ' number 100.
                                  fade.SelectedItem = "0"
                                  Teatro.FENNEVIA.ADJS_RampUpTime = 0
                                  Teatro.Registry.ReadSettingsFromRegistry()
                                  Assert.Equal("100", fade.Text)
                                  Assert.Equal(100, Teatro.FENNEVIA.ADJS_RampUpTime)
                              Finally
                                  ' Restoring by index and writing again leaves the stored fade-in
                                  ' time as it was.
                                  fade.SelectedIndex = kept
                                  Teatro.Registry.WriteSettingsToRegistry()
                              End Try
                          End Sub)
    End Sub

End Class
