''' <summary>
''' Handlers for the main window's menu bar and context menus. Each one passes a click to routines
''' in other modules that share the playlist, preset and channel state: SelectedPreset,
''' SelectedChannel, the Preset array and Preset_TempBuffer, the working copy used for the channels
''' on screen. Handlers that would discard work first call CheckPresetChanges and
''' CheckPlaylistSavedStatus, and stop if either returns False. After a preset or channel change,
''' most handlers recall the preset into channels 1 to 64 and then call SelectChannel, so the view
''' and the buffer stay in step. Matching menu-bar and context-menu items copy each other's Checked
''' state, and user messages are shown in English or German according to Main.UILanguage.
''' </summary>
Module MainMenus

  'MENU ROUTINES

  Public Sub Menu_NewPlaylist(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Both guards run before the confirmation prompt. A False from either, whether over unkept
    ' preset edits or an unsaved playlist, ends the handler before the user is asked anything and
    ' before any data is touched.
    If CheckPresetChanges() = False Then Exit Sub
    If CheckPlaylistSavedStatus() = False Then Exit Sub

    ' Starts as No so that only an explicit Yes from the prompt below leads to the removal.
    Dim result As DialogResult = DialogResult.No

    ' Only the exact lowercase value "english" selects the English text; any other language value,
    ' not just "deutsch", gets the German prompt.
    If Main.UILanguage = "english" Then
      result = MessageBox.Show("This will remove all Sounds and Presets!" + Chr(13) + Chr(10) + "Are You sure?", "New Playlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    Else
      result = MessageBox.Show("Es werden alle Sounds und Presets entfernt!" + Chr(13) + Chr(10) + "Sind Sie sicher?", "Neue Playlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End If
    If result = DialogResult.Yes Then
      ' Unlike the prompt above, the wait label is set by two separate tests, so a language value
      ' other than "english" or "deutsch" leaves whatever text the label last held.
      If Main.UILanguage = "english" Then
        Message.lblMessage.Text = "Creating empty Playlist - please wait ..."
      End If
      If Main.UILanguage = "deutsch" Then
        Message.lblMessage.Text = "Erzeuge leere Playlist - bitte warten ..."
      End If
      ' Refresh is called after Show so the wait window is painted before the removal and rebuild
      ' below run on the same thread and keep the message loop busy.
      Message.Show()
      Message.Refresh()
      ' Everything is cleared first, including the three GPIO playlist buffers, which
      ' Menu_ClosePlaylist does not reset; the rebuild below then starts from an empty preset
      ' list.
      RemovePresetsAndSounds()
      GPIO.ResetGPIOPlaylistBuffer(1)
      GPIO.ResetGPIOPlaylistBuffer(2)
      GPIO.ResetGPIOPlaylistBuffer(3)
      ' A single new preset is added, so the list does not stay empty; the remove handlers further
      ' down also refuse to take away the last preset. Recall_Preset then loads its full channel
      ' range 1 to 64, and Keep_Preset is called on it before channel 1 is selected.
      Add_Preset()
      Recall_Preset(Preset(SelectedPreset), 1, 64, True, False, True)
      Keep_Preset(SelectedPreset, True)
      SelectChannel(1)
      ' The path and both flags are cleared last, after the rebuild, so the empty playlist starts
      ' with no file attached and nothing marked for saving or format checking.
      LoadedPlaylistPath = ""
      PlaylistMustBeSaved = False
      FileFormatMustBeChecked = False
      Message.Close()
    End If
  End Sub

  Public Sub Menu_SavePlaylist(ByVal sender As Object, ByVal e As System.EventArgs)
    ' An empty LoadedPlaylistFile means no file name is known yet, so the save falls back to the
    ' same dialog as Save As; otherwise it writes straight back to that file without asking.
    If LoadedPlaylistFile <> "" Then
      SavePlaylist(LoadedPlaylistFile)
    Else
      Save_Playlist_Dialog()
    End If
  End Sub

  Public Sub Menu_SavePlaylistAs(ByVal sender As Object, ByVal e As System.EventArgs)
    Save_Playlist_Dialog()
  End Sub

  ''' <summary>
  ''' Runs the same guards and rebuild as Menu_NewPlaylist, but with no confirmation prompt, and it
  ''' leaves the three GPIO playlist buffers as they are.
  ''' </summary>
  Public Sub Menu_ClosePlaylist(ByVal sender As Object, ByVal e As System.EventArgs)
    If CheckPresetChanges() = False Then Exit Sub
    If CheckPlaylistSavedStatus() = False Then Exit Sub
    ' As in Menu_NewPlaylist, the wait text is set only for "english" and "deutsch".
    If Main.UILanguage = "english" Then
      Message.lblMessage.Text = "Closing Playlist - please wait ..."
    End If
    If Main.UILanguage = "deutsch" Then
      Message.lblMessage.Text = "Schliesse Playlist - bitte warten ..."
    End If
    Message.Show()
    Message.Refresh()
    RemovePresetsAndSounds()
    ' One empty preset is added back so the preset list and Preset(SelectedPreset) have an entry
    ' to recall into channels 1 to 64.
    Add_Preset()
    Recall_Preset(Preset(SelectedPreset), 1, 64, True, False, True)
    Keep_Preset(SelectedPreset, True)
    SelectChannel(1)
    LoadedPlaylistPath = ""
    PlaylistMustBeSaved = False
    FileFormatMustBeChecked = False
    Message.Close()
  End Sub

  Public Sub Menu_OpenPlaylist(ByVal sender As Object, ByVal e As System.EventArgs)
    ' A False from either guard ends the handler before the open dialog appears.
    If CheckPresetChanges() = False Then Exit Sub
    If CheckPlaylistSavedStatus() = False Then Exit Sub
    Open_Playlist_Dialog()
  End Sub


  ''' <summary>
  ''' Each recent-file item's text is a slot digit and a space followed by the path, so Mid$ from
  ''' position 3 drops those two characters. For "3 show.tpl" the call receives "show.tpl", and a
  ''' slot showing only "3 " yields an empty name.
  ''' </summary>
  Public Sub Menu_RecentPlaylist1(ByVal sender As Object, ByVal e As System.EventArgs)
    Check_RecentPlaylistFile(Mid$(MainForm.mnuRecentPlaylist1.Text, 3))
  End Sub

  Public Sub Menu_RecentPlaylist2(ByVal sender As Object, ByVal e As System.EventArgs)
    Check_RecentPlaylistFile(Mid$(MainForm.mnuRecentPlaylist2.Text, 3))
  End Sub

  Public Sub Menu_RecentPlaylist3(ByVal sender As Object, ByVal e As System.EventArgs)
    Check_RecentPlaylistFile(Mid$(MainForm.mnuRecentPlaylist3.Text, 3))
  End Sub

  Public Sub Menu_RecentPlaylist4(ByVal sender As Object, ByVal e As System.EventArgs)
    Check_RecentPlaylistFile(Mid$(MainForm.mnuRecentPlaylist4.Text, 3))
  End Sub

  Public Sub Menu_RecentPlaylist5(ByVal sender As Object, ByVal e As System.EventArgs)
    Check_RecentPlaylistFile(Mid$(MainForm.mnuRecentPlaylist5.Text, 3))
  End Sub


  Public Sub Menu_Preferences(ByVal sender As Object, ByVal e As System.EventArgs)
    Preferences.Show()
  End Sub


  Public Sub Menu_Quit(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Close()
  End Sub

  ''' <summary>
  ''' Moves filename to slot 1 of the five recent items and keeps each name at most once. When the
  ''' name already sits in slot 2, 3, 4 or 5, the entries below it first shift up to close its gap
  ''' and slot 5 is blanked; the shift at the end then pushes every entry down one slot. With slots
  ''' A, B, C, D, E and filename C, the list becomes A, B, D, E, blank and then C, A, B, D, E. A new
  ''' name F gives F, A, B, C, D, and E drops off.
  ''' </summary>
  Public Sub Add_RecentPlaylist(ByVal filename As String)
    ' A name already in slot 1 needs no change, so the method leaves early.
    If filename = Mid$(MainForm.mnuRecentPlaylist1.Text, 3) Then Exit Sub
    ' These tests are separate Ifs, not an Else chain, so each one compares against the texts as
    ' left by the tests before it. This works because a name appears in the list at most once.
    If Mid$(MainForm.mnuRecentPlaylist2.Text, 3) = filename Then
      MainForm.mnuRecentPlaylist2.Text = "2 " + Mid$(MainForm.mnuRecentPlaylist3.Text, 3)
      MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
      MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
      MainForm.mnuRecentPlaylist5.Text = "5 "
    End If
    If Mid$(MainForm.mnuRecentPlaylist3.Text, 3) = filename Then
      MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
      MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
      MainForm.mnuRecentPlaylist5.Text = "5 "
    End If
    If Mid$(MainForm.mnuRecentPlaylist4.Text, 3) = filename Then
      MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
      MainForm.mnuRecentPlaylist5.Text = "5 "
    End If
    If Mid$(MainForm.mnuRecentPlaylist5.Text, 3) = filename Then MainForm.mnuRecentPlaylist5.Text = "5 "
    ' The shift runs from slot 5 upward, so each slot copies its upper neighbour before that
    ' neighbour is overwritten; running it top-down would copy the same name into every slot.
    MainForm.mnuRecentPlaylist5.Text = "5 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
    MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist3.Text, 3)
    MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist2.Text, 3)
    MainForm.mnuRecentPlaylist2.Text = "2 " + Mid$(MainForm.mnuRecentPlaylist1.Text, 3)
    ' The slot digit is written back each time, keeping the two-character prefix that the
    ' Mid$(..., 3) reads depend on.
    MainForm.mnuRecentPlaylist1.Text = "1 " + filename
  End Sub

  Public Sub Check_RecentPlaylistFile(ByVal filename As String)
    ' The unsaved-change guards run before the file is checked, so the user may answer them for a
    ' file that then turns out to be missing.
    If CheckPresetChanges() = False Then Exit Sub
    If CheckPlaylistSavedStatus() = False Then Exit Sub
    If System.IO.File.Exists(filename) Then
      ' An existing file is opened directly with Open_Playlist, without any dialog.
      Open_Playlist(filename, False)
    Else
      Dim result As DialogResult
      ' A blank slot gives an empty name, for which File.Exists is False; this test keeps such a
      ' click from showing a missing-file prompt.
      If filename = "" Then Exit Sub
      If Main.UILanguage = "english" Then
        result = MessageBox.Show("The file " + filename + " does not exist!" + Chr(13) + Chr(10) + "Would you like to remove it from the list of recently used files?", "File Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      Else
        result = MessageBox.Show("Die Datei " + filename + " wurde nicht gefunden!" + Chr(13) + Chr(10) + "Soll die Datei von der Liste der bisher benutzten Dateien entfernt werden?", "Datei Fehler", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      End If
      ' Answering No keeps the entry in the list.
      If result = DialogResult.No Then Exit Sub
      ' Only the first slot holding the name is removed: the entries below it shift up one slot
      ' and slot 5 is blanked. With A, B, C, D, E and a missing B, the result is A, C, D, E and an
      ' empty fifth slot.
      If Mid$(MainForm.mnuRecentPlaylist1.Text, 3) = filename Then
        MainForm.mnuRecentPlaylist1.Text = "1 " + Mid$(MainForm.mnuRecentPlaylist2.Text, 3)
        MainForm.mnuRecentPlaylist2.Text = "2 " + Mid$(MainForm.mnuRecentPlaylist3.Text, 3)
        MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
        MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
        MainForm.mnuRecentPlaylist5.Text = "5 "
      Else
        If Mid$(MainForm.mnuRecentPlaylist2.Text, 3) = filename Then
          MainForm.mnuRecentPlaylist2.Text = "2 " + Mid$(MainForm.mnuRecentPlaylist3.Text, 3)
          MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
          MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
          MainForm.mnuRecentPlaylist5.Text = "5 "
        Else
          If Mid$(MainForm.mnuRecentPlaylist3.Text, 3) = filename Then
            MainForm.mnuRecentPlaylist3.Text = "3 " + Mid$(MainForm.mnuRecentPlaylist4.Text, 3)
            MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
            MainForm.mnuRecentPlaylist5.Text = "5 "
          Else
            If Mid$(MainForm.mnuRecentPlaylist4.Text, 3) = filename Then
              MainForm.mnuRecentPlaylist4.Text = "4 " + Mid$(MainForm.mnuRecentPlaylist5.Text, 3)
              MainForm.mnuRecentPlaylist5.Text = "5 "
            Else
              If Mid$(MainForm.mnuRecentPlaylist5.Text, 3) = filename Then MainForm.mnuRecentPlaylist5.Text = "5 "
            End If
          End If
        End If
      End If

    End If

  End Sub

  Public Sub Menu_AddPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The preset list is capped at 100 entries, the same upper bound that the
    ' remove-from-all-presets loop walks; Menu_PastePreset applies the same check.
    If MainForm.lstPresets.Items.Count = 100 Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("Preset memory full (100 entries used)!", "Memory Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Preset Speicher voll (100 Einträge benutzt)!", "Memory Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    ' Keep_Preset runs on the current preset before Add_Preset. The reset calls after Add_Preset
    ' clear channels 1 to 64 and their file lists in Preset(SelectedPreset), and clear the file
    ' lists in Preset_TempBuffer. The recall that follows therefore loads a blank channel set,
    ' which is kept again before channel 1 is selected.
    Keep_Preset(SelectedPreset, True)
    Add_Preset()
    Preset(SelectedPreset).Reset_SingleChannel(1, 64)
    Preset(SelectedPreset).Reset_ChannelFileList(1, 64)
    Preset_TempBuffer.Reset_ChannelFileList(1, 64)
    Recall_Preset(Preset(SelectedPreset), 1, 64, True, False, True)
    Keep_Preset(SelectedPreset, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_NextPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    Next_Preset()
  End Sub

  Public Sub Menu_PreviousPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    Previous_Preset()
  End Sub

  Public Sub Menu_RenamePreset(ByVal sender As Object, ByVal e As System.EventArgs)
    Rename_Preset()
  End Sub

  Public Sub Menu_KeepPresetChanges(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Keeps the current edits of the selected preset with False as the second argument, where the
    ' handlers that rebuild the preset list pass True.
    Keep_Preset(SelectedPreset, False)
  End Sub

  Public Sub Menu_RecallPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Only the preset guard applies here, since the playlist file is not replaced; after it
    ' passes, channels 1 to 64 are reloaded from the stored Preset(SelectedPreset) and channel 1
    ' is selected.
    If CheckPresetChanges() = False Then Exit Sub
    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_ResetPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' No CheckPresetChanges call comes before this prompt, so the Yes/No answer is the only check
    ' before the reset.
    Dim result As DialogResult = DialogResult.No
    If Main.UILanguage = "english" Then
      result = MessageBox.Show("Remove all sounds and settings from the Preset?", "Reset Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    Else
      result = MessageBox.Show("Alle Sounds und Einstellungen aus dem Preset entfernen?", "Preset zurücksetzen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End If
    If result = DialogResult.Yes Then
      ' The temp buffer is initialized before Reset_Preset_AllChannels works on the stored preset,
      ' and the recall afterwards loads the reset preset back into channels 1 to 64.
      Initialize_Preset_TempBuffer()
      Reset_Preset_AllChannels(SelectedPreset)
      Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
      SelectChannel(1)
    End If
  End Sub

  Public Sub Menu_RemovePreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' This handler never removes the last remaining preset, so the list keeps an entry for
    ' SelectedPreset to point at.
    If MainForm.lstPresets.Items.Count = 1 Then Exit Sub
    Remove_Preset(MainForm.lstPresets.SelectedIndex)
    ' List indexes start at 0 and preset numbers at 1, so the selection left after the removal
    ' maps to SelectedPreset by adding one: list index 2 selects Preset(3).
    SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_RemoveAllPresets(ByVal sender As Object, ByVal e As System.EventArgs)
    ' With one preset left there is nothing to remove, so the handler leaves before asking.
    If MainForm.lstPresets.Items.Count = 1 Then Exit Sub
    Dim result As DialogResult = DialogResult.No
    If Main.UILanguage = "english" Then
      result = MessageBox.Show("Remove all Presets?", "Preset List", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    Else
      result = MessageBox.Show("Alle Presets entfernen?", "Preset Liste", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End If
    If result = DialogResult.No Then Exit Sub
    RemoveAllPresets()
    ' Same index-to-number mapping as Menu_RemovePreset: list index 0 becomes preset 1.
    SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_CutPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Cutting needs at least two presets so that one remains. CheckPresetChanges runs first
    ' because a different preset is recalled after the cut.
    If MainForm.lstPresets.Items.Count = 1 Then Exit Sub
    If CheckPresetChanges() = False Then Exit Sub
    Cut_Preset(MainForm.lstPresets.SelectedIndex)
    SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_CopyPreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Copying changes no preset, so no guard or recall follows.
    Copy_Preset(MainForm.lstPresets.SelectedIndex)
  End Sub

  Public Sub Menu_PastePreset(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Pasting adds an entry, so the same 100-entry cap as Menu_AddPreset applies before
    ' Paste_Preset runs at the selected list index.
    If MainForm.lstPresets.Items.Count = 100 Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("Preset memory full (100 entries used)!", "Memory Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Preset Speicher voll (100 Einträge benutzt)!", "Memory Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    Paste_Preset(MainForm.lstPresets.SelectedIndex)
    SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
    Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
    SelectChannel(1)
  End Sub

  Public Sub Menu_PresetlistChangeFont(ByVal sender As Object, ByVal e As System.EventArgs)
    PresetlistChangeFont()
  End Sub

  '
  '
  '    SOUNDLIST MENUS
  '
  '

  Public Sub Menu_SoundListAddSounds(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Same call as Menu_OpenSound, but with the two Boolean arguments swapped; both open the
    ' dialog in SoundDirectory for the selected channel.
    OpenSoundWithDialog(SelectedChannel, SoundDirectory, True, False)
  End Sub

  Public Sub Menu_SoundListRemoveSounds(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Works on SelectedChannel without a confirmation prompt, unlike the remove-all handler below.
    Soundlist.Remove_Range(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListRemoveAllSounds(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim result As DialogResult = DialogResult.No
    If Main.UILanguage = "english" Then
      result = MessageBox.Show("Remove all Sounds from list?", "Soundlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    Else
      result = MessageBox.Show("Alle Sounds aus der Liste entfernen?", "Soundliste", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End If
    ' Only No is tested; a Yes/No box has no other answer than Yes, so reaching Remove_AllSounds
    ' means the user confirmed.
    If result = DialogResult.No Then Exit Sub
    Soundlist.Remove_AllSounds(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListRemoveSoundFromAllChannels(ByVal sender As Object, ByVal e As System.EventArgs)

    ' The file name is read from the working buffer for the selected channel; this code takes a
    ' value of "-" to mean the channel has no sound loaded.
    Dim RemoveSoundFile As String = Preset_TempBuffer.LoadedSoundFile(SelectedChannel)
    Dim result As DialogResult = DialogResult.No

    If RemoveSoundFile = "-" Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("A sound must be loaded in the channel," + Chr(13) + Chr(10) + "before it can be indentified for removal!", "Soundlist", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Ein Sound muss im Kanal geladen sein," + Chr(13) + Chr(10) + "bevor er für das Entfernen ermittelt werden kann!", "Soundliste", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Exit Sub
    Else
      If UCase(Main.UILanguage) = "ENGLISH" Then
        ' The prompt shows the file through ExtractFilename so the user sees which sound will be
        ' removed before confirming.
        result = MessageBox.Show("Remove this sound from all channels?" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + ExtractFilename(RemoveSoundFile, False), "Soundlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      Else
        result = MessageBox.Show("Diesen Sound aus allen Kanälen entfernen?" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + ExtractFilename(RemoveSoundFile, False), "Soundliste", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      End If
      If result = DialogResult.No Then Exit Sub
      ' Only the channels of the current preset are searched;
      ' Menu_SoundListRemoveSoundFromAllPresets extends this to the other presets.
      Soundlist.Remove_Sound_From_All_Channels(RemoveSoundFile)
    End If
  End Sub

  Public Sub Menu_SoundListRemoveSoundFromAllPresets(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Same setup as Menu_SoundListRemoveSoundFromAllChannels: the selected channel's loaded file
    ' is the one to remove, and "-" means nothing is loaded.
    Dim RemoveSoundFile As String = Preset_TempBuffer.LoadedSoundFile(SelectedChannel)
    Dim result As DialogResult = DialogResult.No

    If RemoveSoundFile = "-" Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("A sound must be loaded in the channel," + Chr(13) + Chr(10) + "before it can be indentified for removal!", "Soundlist", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Ein Sound muss im Kanal geladen sein," + Chr(13) + Chr(10) + "bevor er für das Entfernen ermittelt werden kann!", "Soundliste", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Exit Sub
    Else
      If UCase(Main.UILanguage) = "ENGLISH" Then
        result = MessageBox.Show("Remove this sound from all Presets?" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + ExtractFilename(RemoveSoundFile, False), "Soundlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      Else
        result = MessageBox.Show("Diesen Sound aus allen Presets entfernen?" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + ExtractFilename(RemoveSoundFile, False), "Soundliste", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
      End If
      If result = DialogResult.No Then Exit Sub

      ' Walks the fixed range 1 to 100, the preset cap, whether or not that many presets exist.
      ' The selected preset goes through Remove_Sound_From_All_Channels, the call the handler
      ' above uses for the channels on screen. Every other number goes through
      ' Remove_Sound_From_Preset with that preset number.
      For SearchPreset As Short = 1 To 100
        If SearchPreset = SelectedPreset Then
          Soundlist.Remove_Sound_From_All_Channels(RemoveSoundFile)
        Else
          Soundlist.Remove_Sound_From_Preset(SearchPreset, RemoveSoundFile)
        End If
      Next

    End If

  End Sub

  Public Sub Menu_SoundListCutSound(ByVal sender As Object, ByVal e As System.EventArgs)
    Soundlist.Cut_Sound(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListCopySound(ByVal sender As Object, ByVal e As System.EventArgs)
    Soundlist.Copy_Sound(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListPasteSound(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The sound clipboard, channel 0 of the temporary buffer, counts as empty when its first path is "".
    If Preset_TempBuffer.ChannelFileList_FilePath(0, 0) = "" Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("The Clipboard is empty!", "Paste Sound", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Das Clipboard ist leer!", "Sound einfügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Exit Sub
    End If
    ' Paste_Sound runs only after the clipboard check above has found a stored path.
    Soundlist.Paste_Sound(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListReplaceSound(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Replace_Sound receives SoundDirectory, the same folder argument the open handlers pass.
    Soundlist.Replace_Sound(SelectedChannel, SoundDirectory)
  End Sub

  Public Sub Menu_SoundListFindSound(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Any error in the steps below jumps to the handler label, which exits without reporting
    ' anything.
    On Error GoTo ErrorHandler

    ' Entries with IsCaption True are those the caption rename works on. They have no file name
    ' to search for.
    If Preset_TempBuffer.IsCaption(SelectedChannel) = True Then Exit Sub

    ' The form is shown before its tab and text box are set. The search pattern is the file name
    ' of the entry at PathlistIndex in the channel's file list, taken through ExtractFilename.
    SoundPreviewSearch.Show()
    SoundPreviewSearch.TabControl1.SelectTab("tabSearch")
    SoundPreviewSearch.txtSearchPattern.Text = ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Preset_TempBuffer.PathlistIndex(SelectedChannel)), True)

' Reached both when the steps above finish and after an error, since no Exit Sub comes before the
' label; either way the handler ends without a message.
ErrorHandler:       'General error handler
    Exit Sub

  End Sub

  Public Sub Menu_SoundListDisplayFullPath(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The menu item's Checked value, as it stands after the click, is the source: it is copied to
    ' the context item and to DisplayFullPath before the list is refilled.
    ' Context_Menu_Soundlist_DisplayFullPath does the same in the other direction.
    MainForm.ctxSoundListDisplayFullPath.Checked = MainForm.mnuSoundListDisplayFullPath.Checked
    DisplayFullPath = MainForm.mnuSoundListDisplayFullPath.Checked
    Soundlist.FillSoundlist(SelectedChannel)
  End Sub

  Public Sub Menu_Soundlist_Show_in_Explorer(ByVal sender As Object, ByVal e As System.EventArgs)

    On Error GoTo ErrorHandler

    Dim FilePath As String = ""
    Dim Sound_Index As Integer = 0

    ' The list's selected index also serves as the index into the channel's file list; -1 means
    ' nothing is selected.
    Sound_Index = MainForm.lstSounds.SelectedIndex
    If Sound_Index = -1 Then Exit Sub

    FilePath = Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Sound_Index)

    ' A path containing ">" is not passed to Explorer.
    If FilePath.Contains(">") Then Exit Sub

    ' Explorer's /select switch opens the folder that holds the file, with the file highlighted;
    ' errors from Shell go to the label below, which exits without a message.
    Shell("explorer.exe /select," + FilePath)

ErrorHandler:       'General error handler
    Exit Sub


  End Sub

  Public Sub Menu_SoundListChangeFont(ByVal sender As Object, ByVal e As System.EventArgs)
    Soundlist.SoundlistChangeFont()
  End Sub

  Public Sub Menu_ShowSoundInfo(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Both items are toggled here in code rather than copied from each other, and both end in the
    ' same state.
    If MainForm.mnuShowSoundInfo.Checked = False Then
      MainForm.mnuShowSoundInfo.Checked = True
      MainForm.ctxShowSoundInfo.Checked = True
    Else
      MainForm.mnuShowSoundInfo.Checked = False
      MainForm.ctxShowSoundInfo.Checked = False
    End If
    With MainForm.splSoundlist
      ' A collapsed second panel hides the info view. The sound info is read only when the panel
      ' is visible, so switching it off does no reading.
      .Panel2Collapsed = Not (MainForm.mnuShowSoundInfo.Checked)
      If .Panel2Collapsed = False Then
        ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, SelectedChannel)
      End If
    End With
  End Sub


  Public Sub Menu_SoundListMoveUp(ByVal sender As Object, ByVal e As System.EventArgs)
    Soundlist.Move_Sound_Up(SelectedChannel)
  End Sub

  Public Sub Menu_SoundListMoveDown(ByVal sender As Object, ByVal e As System.EventArgs)
    Soundlist.Move_Sound_Down(SelectedChannel)
  End Sub

  Public Sub Menu_SoundlistRandomPlayback(ByVal sender As Object, ByVal e As System.EventArgs)

    ' The menu item's Checked state drives both the status bar text and the matching context item;
    ' Context_Menu_Soundlist_RandomPlayback does the same from the context side.
    If MainForm.mnuSoundlistRandomPlayback.Checked = True Then
      If Main.UILanguage = "english" Then
        MainForm.stbRandomPlay.Text = "Random Playback Active"
      Else
        MainForm.stbRandomPlay.Text = "Zufallswiedergabe aktiv"
      End If
    Else
      MainForm.stbRandomPlay.Text = ""
    End If
    MainForm.ctxSoundlistRandomPlayback.Checked = MainForm.mnuSoundlistRandomPlayback.Checked
  End Sub

  '
  '
  '   AUDIO EDITOR
  '
  '

  Public Sub Menu_OpenSoundInInternalAudioEditor(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Entries with IsCaption True are not opened in the editor.
    If Preset_TempBuffer.IsCaption(SelectedChannel) = False Then
      ' Both editor fields are set before Show so they are in place when the form appears.
      ' Menu_RangeEditor sets the same flag with mode "Range", and Menu_Editor_Internal sets only
      ' the mode.
      AudioEditor.ASE_LoadSoundFromSelectedChannel = True
      AudioEditor.ASE_EditorMode = "Audio"
      AudioEditor.Show()
    End If
  End Sub


  '
  '
  '  SOUNDLIST TEXT BOX ROUTINES
  '
  '

  Public Sub Menu_SoundListFocusSounds(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The sound list is refreshed in the hosted grid, through Soundlist and through the T3
    ' routines, so each view shows the same entries.
    SfGridWrite.Focus_All_Soundlist_Entries()
    Soundlist.SetVisibleEntry()
    T3_Focus_All_Soundlist_Entries()
  End Sub

  Public Sub Menu_SoundlistInsertCaption(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim newCaptionName As String
    Dim InsertEntry As Integer

    ' The prompt starts blank, and an empty result ends the handler with no caption inserted.
    newCaptionName = Input_Caption_Name("")
    If newCaptionName = "" Then Exit Sub
    ' With no selection the caption goes in at position 0; otherwise it goes in at the selected
    ' index.
    If MainForm.lstSounds.SelectedIndex = -1 Then InsertEntry = 0 Else InsertEntry = MainForm.lstSounds.SelectedIndex()
    Insert_New_Caption(SelectedChannel, newCaptionName, InsertEntry)
    ' After the data change, both list views are refilled and the new entry at InsertEntry is
    ' selected in each.
    SfGridWrite.Fill_Hosted_Soundlist(SelectedChannel)
    SfGridWrite.Select_Hosted_Soundlist_Entry(SelectedChannel, InsertEntry)
    T3_FillSoundlist(SelectedChannel)
    T3_SelectSoundlistEntry(SelectedChannel, InsertEntry)

  End Sub


  Public Sub Menu_SoundlistRenameCaption(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim Entry As Integer
    Dim channel As Short
    Dim newCaptionName As String

    If MainForm.lstSounds.SelectedIndex = -1 Then Exit Sub
    Entry = MainForm.lstSounds.SelectedIndex
    ' The channel is captured once here and passed to every display update below.
    channel = SelectedChannel
    ' Only entries with IsCaption True can be renamed here. Any other entry leaves without a
    ' prompt.
    If Preset_TempBuffer.IsCaption(SelectedChannel) = False Then Exit Sub

    ' The stored text of a caption entry has two characters in front of the name, which Remove(0,
    ' 2) strips so the bare name is offered as the default; a stored text of 12 characters gives a
    ' 10-character default.
    newCaptionName = Input_Caption_Name(Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Entry).Remove(0, 2))
    If newCaptionName = "" Then Exit Sub
    ' The rename is written to the data first, then to the hosted grid and the T3 list, with the
    ' renamed entry selected again in each.
    Rename_Caption(SelectedChannel, newCaptionName, Entry)
    SfGridWrite.Set_Soundname_In_Hosted_Soundlist(SelectedChannel, newCaptionName, Entry)
    SfGridWrite.Select_Hosted_Soundlist_Entry(SelectedChannel, Entry)
    T3_Set_Soundname(SelectedChannel, newCaptionName, Entry)
    T3_SelectSoundlistEntry(SelectedChannel, Entry)
    'DM500 display 
    If Preferences.chkDM500Enabled.Checked = True Then
      DM500_Draw_SoundName(newCaptionName, channel, 0)
    End If
    'JLC Oled display
    If Preferences.chkJLCEnabled.Checked = True Then
      If Preferences.chkJLCUseInfoText.Checked = False Then 'JLC Display: Rename caption shows Soundname until overwritten by Infotext
        JLCRemotes.SendSoundname(channel, newCaptionName)
      End If
    End If

    'RS232 Remotes
    If Preferences.chkTREnabled.Checked = True Then
      ' ComMode chooses the device routine. For TR-1, only active screens 1 and 7 are redrawn, and
      ' any other screen number leaves that display unchanged.
      Select Case RS232Remotes.ComMode
        Case "TR-1"
          Select Case EA9710ActiveScreen
            Case 1      'Soundname
              Call EA9710DrawSoundName(newCaptionName, channel)
            Case 7      'Hotkey name
              Call EA9710DrawHotkeyName(newCaptionName, channel)
          End Select
        Case "TR-2"
          Call EA408DrawSoundName(newCaptionName, channel, False)
        Case "TR-3"
          If Preferences.chkTR3UseInfoFieldText.Checked = False Then 'handles renaming of caption for the GTT70A
            Draw_Channel_Name(channel, newCaptionName)
          End If
      End Select
    End If

  End Sub

  Public Sub Menu_OpenSound(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Opens the sound dialog for the selected channel, with the Boolean arguments reversed
    ' compared with Menu_SoundListAddSounds.
    OpenSoundWithDialog(SelectedChannel, SoundDirectory, False, True)
  End Sub

  Public Sub Menu_SoundPreviewSearch(ByVal sender As Object, ByVal e As System.EventArgs)
    SoundPreviewSearch.Show()
  End Sub

  '
  '
  '  PRESET MENUS
  '
  '

  Public Sub Menu_CutChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The channel is cut first, and its GPIO functions are then copied to the GPIO copy buffer
    ' whatever the option says, so a later paste can bring them back. Only with the option checked
    ' are the channel's GPIOs also taken out. Functions from SelectedChannel + 1 onward move up
    ' one, so cutting channel 10 moves the GPIOs starting at channel 11; channel 64 is last, so
    ' with nothing after it its functions are reset instead.
    Cut_Channel(SelectedChannel)
    Copy_GPIO_Channel_Functions(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      If SelectedChannel = 64 Then
        Reset_GPIO_Channel_Functions(SelectedChannel, True)
      Else
        Move_GPIO_Channel_Functions_Up(SelectedChannel + 1, True)
      End If
    End If
  End Sub

  Public Sub Menu_CopyChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Channel and GPIO functions are both copied; whether the GPIOs are pasted later depends on
    ' the option at paste time.
    Copy_Channel(SelectedChannel)
    Copy_GPIO_Channel_Functions(SelectedChannel)
  End Sub

  Public Sub Menu_PasteChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' A False Preset_CopyBuffer_Valid means there is no channel data to paste, so the user is told
    ' and nothing changes.
    If Preset_CopyBuffer_Valid = False Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("The channel clipboard does not contain data!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Der Kanalzwischenspeicher enthält keine Daten!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    Paste_Channel(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      ' GPIOs are pasted from GPIOChannelInCopyBuffer into the selected channel only when the GPIO
      ' option is checked.
      Paste_GPIO_Channel_Functions(GPIOChannelInCopyBuffer, SelectedChannel, True)
    End If
  End Sub

  Public Sub Menu_InsertChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    If Preset_CopyBuffer_Valid = False Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("The channel clipboard does not contain data!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Der Kanalzwischenspeicher enthält keine Daten!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    ' The GPIO functions are first moved down from SelectedChannel to open a slot, as the channel
    ' insert does, and only then pasted into SelectedChannel. Pasting first would let the move
    ' shift the pasted functions away.
    Insert_Channel(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      Move_GPIO_Channel_Functions_Down(SelectedChannel, False)
      Paste_GPIO_Channel_Functions(GPIOChannelInCopyBuffer, SelectedChannel, True)
    End If
  End Sub


  Public Sub Menu_SwapWithPreviousChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Channel 1 has no previous channel, so the swap is refused before any data changes.
    If SelectedChannel = 1 Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("This function cannot be executed for channel 1!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Diese Funktion kann für Kanal 1 nicht ausgeführt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    Swap_With_Previous_Channel(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      ' GPIO functions follow the swap only when the option is checked, swapping SelectedChannel
      ' with SelectedChannel - 1.
      Swap_GPIO_Channel_Functions(SelectedChannel, SelectedChannel - 1, True)
    End If
  End Sub

  Public Sub Menu_SwapWithNextChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Channel 64 is the last channel, so it has no next channel to swap with.
    If SelectedChannel = 64 Then
      If Main.UILanguage = "english" Then
        MessageBox.Show("This function cannot be executed for channel 64!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Diese Funktion kann für Kanal 64 nicht ausgeführt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    Swap_With_Next_Channel(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      Swap_GPIO_Channel_Functions(SelectedChannel, SelectedChannel + 1, True)
    End If
  End Sub


  Public Sub Menu_ResetChannel(ByVal sender As Object, ByVal e As System.EventArgs)
    ' EndEdit closes any open cell edit before the buffer is reset, so no pending grid edit is
    ' left on the channel being reset.
    MainForm.SfGrid.EndEdit()
    ' Start and end are both SelectedChannel, so exactly one channel is reset. The recall below
    ' reads that single channel from Preset_TempBuffer, the working copy, rather than reloading
    ' the stored preset.
    Preset_TempBuffer.Reset_SingleChannel(SelectedChannel, SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      Reset_GPIO_Channel_Functions(SelectedChannel, False)
    End If
    Recall_Preset(Preset_TempBuffer, SelectedChannel, SelectedChannel, False, False, True)
    SelectChannel(SelectedChannel)
  End Sub

  Public Sub Menu_MoveChannelsUp(ByVal sender As Object, ByVal e As System.EventArgs)
    ' GPIO handling matches Menu_CutChannel: from SelectedChannel + 1 onward the functions move
    ' up, and channel 64 is reset instead.
    Move_Channels_Up(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      If SelectedChannel = 64 Then
        Reset_GPIO_Channel_Functions(SelectedChannel, True)
      Else
        Move_GPIO_Channel_Functions_Up(SelectedChannel + 1, True)
      End If
    End If
  End Sub


  Public Sub Menu_MoveChannelsDown(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The downward move starts at SelectedChannel itself, while the upward move starts one channel
    ' later.
    Move_Channels_Down(SelectedChannel)
    If Preferences.chkIncludeGPIOsInChannelOperations.Checked = True Then
      Move_GPIO_Channel_Functions_Down(SelectedChannel, True)
    End If
  End Sub

  Public Sub Menu_CutInfo(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The grid edit is ended first, so an open cell edit is closed before Info is read.
    MainForm.SfGrid.EndEdit()
    ' An empty Info cuts nothing, so the earlier content of SfGrid_InfoBuffer stays available for
    ' pasting.
    If Preset_TempBuffer.Info(SelectedChannel) = "" Then Exit Sub
    SfGrid_InfoBuffer = Preset_TempBuffer.Info(SelectedChannel)
    Preset_TempBuffer.Info(SelectedChannel) = ""
    SfGridWrite.Set_Info(SelectedChannel, "")
    ' After the selected channel is cleared, the cleared value is also copied across the grid's
    ' edit selection, from SfGrid_EditSelectionStart to SfGrid_EditSelectionEnd.
    SfGridWrite.Copy_Setting_To_Range("Info", SelectedChannel, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
  End Sub

  Public Sub Menu_CopyInfo(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.SfGrid.EndEdit()
    ' As with cut, an empty Info leaves the info buffer unchanged.
    If Preset_TempBuffer.Info(SelectedChannel) = "" Then Exit Sub
    SfGrid_InfoBuffer = Preset_TempBuffer.Info(SelectedChannel)
  End Sub

  Public Sub Menu_PasteInfo(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The empty-buffer check comes before EndEdit, so an open grid edit is left as it is when
    ' there is nothing to paste.
    If SfGrid_InfoBuffer = "" Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("The Clipboard is empty!", "Paste Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Das Clipboard ist leer!", "Info einfügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Exit Sub
    End If
    MainForm.SfGrid.EndEdit()
    ' The pasted text goes into the working buffer and the grid cell, then across the edit
    ' selection range, as in the other Info handlers.
    Preset_TempBuffer.Info(SelectedChannel) = SfGrid_InfoBuffer
    SfGridWrite.Set_Info(SelectedChannel, SfGrid_InfoBuffer)
    SfGridWrite.Copy_Setting_To_Range("Info", SelectedChannel, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
  End Sub

  Public Sub Menu_ClearInfo(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Unlike cut and copy, clearing uses no buffer and runs even when Info is already empty.
    MainForm.SfGrid.EndEdit()
    Preset_TempBuffer.Info(SelectedChannel) = ""
    SfGridWrite.Set_Info(SelectedChannel, "")
    SfGridWrite.Copy_Setting_To_Range("Info", SelectedChannel, SfGrid_EditSelectionStart, SfGrid_EditSelectionEnd)
  End Sub


  '
  '
  '    GPIO MENU ROUTINES
  '
  '

  Public Sub Menu_CueList(ByVal sender As Object, ByVal e As System.EventArgs)
    CueList.Show()
    ' Markers from the audio editor are added to the cue list only while the editor is visible.
    If AudioEditor.Visible = True Then
      CueList.SfCueListGrid_Add_All_Markers_In_Range_Editor()
    End If
  End Sub

  Public Sub Menu_MidiMatrix(ByVal sender As Object, ByVal e As System.EventArgs)
    MIDIMatrix.Show()
  End Sub

  Public Sub Menu_RangeEditor(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Opens the same editor form in "Range" mode, with ASE_LoadSoundFromSelectedChannel set as in
    ' the channel's "Audio" editor handler.
    AudioEditor.ASE_LoadSoundFromSelectedChannel = True
    AudioEditor.ASE_EditorMode = "Range"
    AudioEditor.Show()
  End Sub

  Public Sub Menu_CutGPIOs(ByVal sender As Object, ByVal e As System.EventArgs)
    ' A GPIO cut is a copy into the GPIO copy buffer followed by a reset of the channel's
    ' functions.
    Copy_GPIO_Channel_Functions(SelectedChannel)
    Reset_GPIO_Channel_Functions(SelectedChannel, True)
  End Sub

  Public Sub Menu_CopyGPIOs(ByVal sender As Object, ByVal e As System.EventArgs)
    Copy_GPIO_Channel_Functions(SelectedChannel)
  End Sub

  Public Sub Menu_PasteGPIOs(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The channel's functions are reset before the paste, so the pasted set does not mix with what
    ' was there.
    Reset_GPIO_Channel_Functions(SelectedChannel, False)
    Paste_GPIO_Channel_Functions(GPIOChannelInCopyBuffer, SelectedChannel, True)
  End Sub

  Public Sub Menu_ResetGPIOs(ByVal sender As Object, ByVal e As System.EventArgs)
    Reset_GPIO_Channel_Functions(SelectedChannel, True)
  End Sub

  Public Sub Menu_MoveGPIOsUp(ByVal sender As Object, ByVal e As System.EventArgs)
    ' These move the GPIOs starting at the selected channel itself, with no option check and no
    ' channel data moved.
    Move_GPIO_Channel_Functions_Up(SelectedChannel, True)
  End Sub

  Public Sub Menu_MoveGPIOsDown(ByVal sender As Object, ByVal e As System.EventArgs)
    Move_GPIO_Channel_Functions_Down(SelectedChannel, True)
  End Sub
  


  '
  '
  '   LOG MENU ROUTINES
  '
  '

  Public Sub Menu_SaveLogfile(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Each log handler passes the click to one routine and does no checks of its own.
    Save_Logging_File()
  End Sub

  Public Sub Menu_OpenLogfile(ByVal sender As Object, ByVal e As System.EventArgs)
    Load_Logging_File()
  End Sub

  Public Sub Menu_LogInsertRow(ByVal sender As Object, ByVal e As System.EventArgs)
    Insert_Row()
  End Sub

  Public Sub Menu_LogDeleteRow(ByVal sender As Object, ByVal e As System.EventArgs)
    Remove_Row()
  End Sub

  Public Sub Menu_LogClear(ByVal sender As Object, ByVal e As System.EventArgs)
    Clear_Log()
  End Sub

  Public Sub Menu_EnableLogging(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Only the logging tab text is refreshed; this handler changes nothing else.
    SetLoggingTabText()
  End Sub

  Public Sub Menu_PrintLog(ByVal sender As Object, ByVal e As System.EventArgs)
    Print_Loglist()
  End Sub

  Public Sub Menu_PrintTracksheet(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGrid_Print_Tracksheet()
  End Sub

  '
  '
  '   VIEW MENU ROUTINES
  '
  '

  Public Sub Menu_SaveChannelGridView(ByVal sender As Object, ByVal e As System.EventArgs)
    Save_ChannelGrid_Layout_Dialog()
  End Sub

  Public Sub Menu_OpenChannelGridView(ByVal sender As Object, ByVal e As System.EventArgs)
    Open_ChannelGrid_Layout_Dialog()
  End Sub

  Public Sub Menu_SaveTracksheet(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGrid_Save_Tracksheet_To_Excel_Format()
  End Sub

  Public Sub Menu_RowHeightPlus(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridWrite.Increase_Grid_Height()
  End Sub

  Public Sub Menu_RowHeightMinus(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridWrite.Decrease_Grid_Height()
  End Sub

  Public Sub Menu_FreezeColumns1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Each freeze item works as a toggle in a one-of-five group. Clicking the checked item sets 0
    ' fixed columns and unchecks it in both menus. Clicking an unchecked item fixes that many
    ' columns and makes it the only checked item in both the menu bar and the context menu.
    If MainForm.mnuFixedColumns1.Checked = True Then
      SfGridWrite.Set_Fixed_Colums(0)
      MainForm.mnuFixedColumns1.Checked = False
      MainForm.ctxFixedColumns1.Checked = False
    Else
      SfGridWrite.Set_Fixed_Colums(1)
      MainForm.mnuFixedColumns1.Checked = True
      MainForm.mnuFixedColumns2.Checked = False
      MainForm.mnuFixedColumns3.Checked = False
      MainForm.mnuFixedColumns4.Checked = False
      MainForm.mnuFixedColumns5.Checked = False
      MainForm.ctxFixedColumns1.Checked = True
      MainForm.ctxFixedColumns2.Checked = False
      MainForm.ctxFixedColumns3.Checked = False
      MainForm.ctxFixedColumns4.Checked = False
      MainForm.ctxFixedColumns5.Checked = False
    End If
  End Sub

  Public Sub Menu_FreezeColumns2(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Same toggle as Menu_FreezeColumns1, with 2 columns.
    If MainForm.mnuFixedColumns2.Checked = True Then
      SfGridWrite.Set_Fixed_Colums(0)
      MainForm.mnuFixedColumns2.Checked = False
      MainForm.ctxFixedColumns2.Checked = False
    Else
      SfGridWrite.Set_Fixed_Colums(2)
      MainForm.mnuFixedColumns1.Checked = False
      MainForm.mnuFixedColumns2.Checked = True
      MainForm.mnuFixedColumns3.Checked = False
      MainForm.mnuFixedColumns4.Checked = False
      MainForm.mnuFixedColumns5.Checked = False
      MainForm.ctxFixedColumns1.Checked = False
      MainForm.ctxFixedColumns2.Checked = True
      MainForm.ctxFixedColumns3.Checked = False
      MainForm.ctxFixedColumns4.Checked = False
      MainForm.ctxFixedColumns5.Checked = False
    End If
  End Sub

  Public Sub Menu_FreezeColumns3(ByVal sender As Object, ByVal e As System.EventArgs)
    If MainForm.mnuFixedColumns3.Checked = True Then
      SfGridWrite.Set_Fixed_Colums(0)
      MainForm.mnuFixedColumns3.Checked = False
      MainForm.ctxFixedColumns3.Checked = False
    Else
      SfGridWrite.Set_Fixed_Colums(3)
      MainForm.mnuFixedColumns1.Checked = False
      MainForm.mnuFixedColumns2.Checked = False
      MainForm.mnuFixedColumns3.Checked = True
      MainForm.mnuFixedColumns4.Checked = False
      MainForm.mnuFixedColumns5.Checked = False
      MainForm.ctxFixedColumns1.Checked = False
      MainForm.ctxFixedColumns2.Checked = False
      MainForm.ctxFixedColumns3.Checked = True
      MainForm.ctxFixedColumns4.Checked = False
      MainForm.ctxFixedColumns5.Checked = False
    End If
  End Sub

  Public Sub Menu_FreezeColumns4(ByVal sender As Object, ByVal e As System.EventArgs)
    If MainForm.mnuFixedColumns4.Checked = True Then
      SfGridWrite.Set_Fixed_Colums(0)
      MainForm.mnuFixedColumns4.Checked = False
      MainForm.ctxFixedColumns4.Checked = False
    Else
      SfGridWrite.Set_Fixed_Colums(4)
      MainForm.mnuFixedColumns1.Checked = False
      MainForm.mnuFixedColumns2.Checked = False
      MainForm.mnuFixedColumns3.Checked = False
      MainForm.mnuFixedColumns4.Checked = True
      MainForm.mnuFixedColumns5.Checked = False
      MainForm.ctxFixedColumns1.Checked = False
      MainForm.ctxFixedColumns2.Checked = False
      MainForm.ctxFixedColumns3.Checked = False
      MainForm.ctxFixedColumns4.Checked = True
      MainForm.ctxFixedColumns5.Checked = False
    End If
  End Sub


  Public Sub Menu_FreezeColumns5(ByVal sender As Object, ByVal e As System.EventArgs)
    If MainForm.mnuFixedColumns5.Checked = True Then
      SfGridWrite.Set_Fixed_Colums(0)
      MainForm.mnuFixedColumns5.Checked = False
      MainForm.ctxFixedColumns5.Checked = False
    Else
      SfGridWrite.Set_Fixed_Colums(5)
      MainForm.mnuFixedColumns1.Checked = False
      MainForm.mnuFixedColumns2.Checked = False
      MainForm.mnuFixedColumns3.Checked = False
      MainForm.mnuFixedColumns4.Checked = False
      MainForm.mnuFixedColumns5.Checked = True
      MainForm.ctxFixedColumns1.Checked = False
      MainForm.ctxFixedColumns2.Checked = False
      MainForm.ctxFixedColumns3.Checked = False
      MainForm.ctxFixedColumns4.Checked = False
      MainForm.ctxFixedColumns5.Checked = True
    End If
  End Sub


  ''' <summary>
  ''' Sets the check marks from a column count without calling Set_Fixed_Colums: all ten items are
  ''' cleared, then the matching pair is checked. A value outside 1 to 5, such as 0 for no frozen
  ''' columns, leaves every item unchecked.
  ''' </summary>
  Public Sub Menu_FreezeColumns_SetChecks(ByVal menu_item As Integer)
    MainForm.mnuFixedColumns1.Checked = False
    MainForm.mnuFixedColumns2.Checked = False
    MainForm.mnuFixedColumns3.Checked = False
    MainForm.mnuFixedColumns4.Checked = False
    MainForm.mnuFixedColumns5.Checked = False
    MainForm.ctxFixedColumns1.Checked = False
    MainForm.ctxFixedColumns2.Checked = False
    MainForm.ctxFixedColumns3.Checked = False
    MainForm.ctxFixedColumns4.Checked = False
    MainForm.ctxFixedColumns5.Checked = False
    Select Case menu_item
      Case 1
        MainForm.mnuFixedColumns1.Checked = True
        MainForm.ctxFixedColumns1.Checked = True
      Case 2
        MainForm.mnuFixedColumns2.Checked = True
        MainForm.ctxFixedColumns2.Checked = True
      Case 3
        MainForm.mnuFixedColumns3.Checked = True
        MainForm.ctxFixedColumns3.Checked = True
      Case 4
        MainForm.mnuFixedColumns4.Checked = True
        MainForm.ctxFixedColumns4.Checked = True
      Case 5
        MainForm.mnuFixedColumns5.Checked = True
        MainForm.ctxFixedColumns5.Checked = True
    End Select

  End Sub

  Public Sub Menu_GridFont(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Grid_Font_Dialog()
  End Sub

  Public Sub Menu_GridFontColor(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The style name passed to Change_Global_Color_Dialog selects which grid colour is changed, so
    ' each string must match the names that routine handles.
    SfGridSetup.Change_Global_Color_Dialog("Grid Font")
  End Sub

  Public Sub Menu_RowColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Row")
  End Sub

  Public Sub Menu_AlternatingRowColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Alternating Row")
  End Sub

  Public Sub Menu_GridBorderColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Grid Border")
  End Sub

  Public Sub Menu_ChannelSelectionColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Channel Selection")
  End Sub

  Public Sub Menu_RowHighlightColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Row Highlight")
  End Sub


  Public Sub Menu_ColumnHeaderFont(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Column_Header_Font_Dialog()
  End Sub

  Public Sub Menu_ColumnHeaderFontColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Column Header Font")
  End Sub

  Public Sub Menu_ColumnHeaderBackColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Column Header Back")
  End Sub


  Public Sub Menu_RowHeaderFont(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Row_Header_Font_Dialog()
  End Sub

  Public Sub Menu_RowHeaderFontColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Row Header Font")
  End Sub

  Public Sub Menu_RowHeaderBackColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Row Header Back")
  End Sub

  Public Sub Menu_GlobalStyleReset(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Reset_Global_Font_Styles()
  End Sub

  Public Sub Menu_GridBackgroundColor(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Change_Global_Color_Dialog("Grid Background")
  End Sub

  Public Sub SfGridContextMenu_ColumnSetup(ByVal sender As Object, ByVal e As System.EventArgs)
    ColumnsSetup.Show()
  End Sub


  Public Sub Menu_PresetChannelControl(ByVal sender As Object, ByVal e As System.EventArgs)
    ' With the right-hand tab shown, the left tab is sized to end 4 pixels short of it. Without
    ' it, the left tab spans the form width minus 10, so a form 1024 wide gives a tab 1014 wide.
    If MainForm.mnuPresetChannelControl.Checked = True Then
      MainForm.tabRight.Visible = True
      MainForm.tabLeft.Width = MainForm.tabRight.Left - 4
    Else
      MainForm.tabRight.Visible = False
      MainForm.tabLeft.Width = MainForm.Width - 10
    End If
    MainForm.tabLeft.Refresh()

  End Sub


  Public Sub Menu_Touchscreen(ByVal sender As Object, ByVal e As System.EventArgs)
    Touchscreen.Show()
  End Sub

  Public Sub Menu_800x600(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Each size item sets the outer window size directly, in pixels, with no check against the
    ' screen.
    MainForm.Width = 800
    MainForm.Height = 600
  End Sub

  Public Sub Menu_1024x768(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Width = 1024
    MainForm.Height = 768
  End Sub

  Public Sub Menu_1280x800(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Width = 1280
    MainForm.Height = 800
  End Sub


  Public Sub Menu_1280x1024(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Width = 1280
    MainForm.Height = 1024
  End Sub


  Public Sub Menu_1680x1050(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Width = 1680
    MainForm.Height = 1050
  End Sub


  Public Sub Menu_1920x1200(ByVal sender As Object, ByVal e As System.EventArgs)
    MainForm.Width = 1920
    MainForm.Height = 1200
  End Sub

  '
  '
  '   SYSTEM MENU ROUTINES
  '
  '

  Public Sub Menu_System_Messages(ByVal sender As Object, ByVal e As System.EventArgs)
    SystemMessages.Show()
  End Sub

  Public Sub Menu_VST_Info(ByVal sender As Object, ByVal e As System.EventArgs)
    VSTInfo.Show()
  End Sub

  Public Sub Menu_Editor_Internal(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Opens the editor in "Audio" mode without setting ASE_LoadSoundFromSelectedChannel, unlike
    ' Menu_OpenSoundInInternalAudioEditor.
    AudioEditor.ASE_EditorMode = "Audio"
    AudioEditor.Show()
  End Sub

  Public Sub Menu_Editor_External(ByVal sender As Object, ByVal e As System.EventArgs)

    On Error GoTo ErrorHandler

    Dim wavefile As String
    Dim PID As Object

    ' Two checks run before the launch: a path must be set, and the file it names must exist. Each
    ' failure shows its own message.
    If ExternalWaveEditorPath = "" Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("No Wave Editor selected in Options/Folders dialog!", "Wave Editor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Kein Wave Editor ausgewählt unter Optionen/Ordner!", "Wave Editor Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    If System.IO.File.Exists(ExternalWaveEditorPath) = False Then
      If UCase(Main.UILanguage) = "ENGLISH" Then
        MessageBox.Show("The path information for the external Wave Editor is invalid!", "Wave Editor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("Die Pfad Information für den externen Wave Editor ist ungültig!", "Wave Editor Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Exit Sub
    End If
    ' Entries with IsCaption True, and channels with no loaded file, are not sent to the
    ' editor.
    If Preset_TempBuffer.IsCaption(SelectedChannel) = True Then Exit Sub
    wavefile = Preset_TempBuffer.LoadedSoundFile(SelectedChannel)
    ' An empty name or "-" means no sound file is loaded, so there is nothing to open.
    If wavefile = "" Or wavefile = "-" Then Exit Sub
    ' The editor path and the sound path are each wrapped in double quotes, written as """" in VB,
    ' so paths containing spaces reach the editor as single arguments.
    PID = Shell("""" + ExternalWaveEditorPath + """" + " " + """" + wavefile + """", AppWinStyle.NormalFocus)

    ' The Exit Sub keeps the normal path from falling into the handler label, so ReportError is
    ' reached only after an error.
    Exit Sub

ErrorHandler:       'General error handler
    ReportError("Menu_EditWaveform")

  End Sub

  Public Sub Menu_CDRipping(ByVal sender As Object, ByVal e As System.EventArgs)
    CDRipping.Show()
  End Sub

  Public Sub Menu_Backup(ByVal sender As Object, ByVal e As System.EventArgs)

    ' One Archive form serves both backup and restore; which of its two menu items is visible is
    ' set before Show.
    Archive.mnuRestore.Visible = False
    Archive.mnuBackup.Visible = True
    Archive.Show()
  End Sub

  Public Sub Menu_Restore(ByVal sender As Object, ByVal e As System.EventArgs)

    Archive.mnuRestore.Visible = True
    Archive.mnuBackup.Visible = False
    Archive.Show()
  End Sub

  Public Sub Menu_Manual(ByVal sender As Object, ByVal e As System.EventArgs)

    On Error GoTo ErrorHandler

    ' The document file name is chosen by language and opened from ApplicationPath; errors in the
    ' call go to ReportError.
    If UCase(Main.UILanguage) = "ENGLISH" Then
      StartProgramByFilename(ApplicationPath + "\" + "Teatro 5 User Manual.pdf")
    Else
      StartProgramByFilename(ApplicationPath + "\" + "Teatro 5 Bedienungsanleitung.pdf")
    End If

    Exit Sub

ErrorHandler:       'General error handler
    ReportError("Menu_Manual")

  End Sub

  Public Sub Menu_ReleaseNotes(ByVal sender As Object, ByVal e As System.EventArgs)

    On Error GoTo ErrorHandler
    ' Same pattern as Menu_Manual, with a release notes file for each language.
    If UCase(Main.UILanguage) = "ENGLISH" Then
      StartProgramByFilename(ApplicationPath + "\" + "Teatro Release Notes.txt")
    Else
      StartProgramByFilename(ApplicationPath + "\" + "Teatro Versionshinweise.txt")
    End If
    Exit Sub

ErrorHandler:       'General error handler
    ReportError("Menu_Manual")

  End Sub

  Public Sub Menu_AboutTeatro(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Calls the main form's click handler directly, passing on this handler's sender and event
    ' arguments.
    Call MainForm.Show_AboutDialog_Click(sender, e)
  End Sub

  Public Sub Menu_PresetChannelButton(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The check is flipped here and Menu_PresetChannelControl is then reused, so the button and
    ' the menu item share one layout routine.
    MainForm.mnuPresetChannelControl.Checked = Not MainForm.mnuPresetChannelControl.Checked
    Call Menu_PresetChannelControl(sender, e)
  End Sub


  Public Sub Menu_ColumnBackColor(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub


  Public Sub Menu_ColumnFont(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The column font, hide and style reset handlers all act on SfGrid_SelectedColumn.
    SfGridSetup.Change_Column_Font(SfGrid_SelectedColumn)
  End Sub


  Public Sub Menu_ColumnFontColor(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  Public Sub Menu_ColumnBorder(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub


  Public Sub Menu_HideColumn(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Hide_Columns(SfGrid_SelectedColumn)
  End Sub

  Public Sub Menu_ResetColumnStyle(ByVal sender As Object, ByVal e As System.EventArgs)
    SfGridSetup.Reset_Column_Style(SfGrid_SelectedColumn)
  End Sub

  Public Sub Menu_ResetAllColumnStyles(ByVal sender As Object, ByVal e As System.EventArgs)
    ' After all column styles are reset, the soundlist entries in the grid are focused again.
    SfGridSetup.Reset_All_Column_Styles()
    SfGridWrite.Focus_All_Soundlist_Entries()
  End Sub


  'SOUNDLIST CONTEXT MENU ROUTINES
  Public Sub Context_Menu_Soundlist_DisplayFullPath(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Reverse of Menu_SoundListDisplayFullPath: here the context item is the source copied to the
    ' menu item, and DisplayFullPath is then read from the menu item.
    MainForm.mnuSoundListDisplayFullPath.Checked = MainForm.ctxSoundListDisplayFullPath.Checked
    DisplayFullPath = MainForm.mnuSoundListDisplayFullPath.Checked
    Soundlist.FillSoundlist(SelectedChannel)
  End Sub

  Public Sub Context_Menu_Soundlist_RandomPlayback(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Reverse of Menu_SoundlistRandomPlayback, with the context item as the source of the Checked
    ' value.
    If MainForm.ctxSoundlistRandomPlayback.Checked = True Then
      If Main.UILanguage = "english" Then
        MainForm.stbRandomPlay.Text = "Random Playback Active"
      Else
        MainForm.stbRandomPlay.Text = "Zufallswiedergabe aktiv"
      End If
    Else
      MainForm.stbRandomPlay.Text = ""
    End If
    MainForm.mnuSoundlistRandomPlayback.Checked = MainForm.ctxSoundlistRandomPlayback.Checked
  End Sub


  Public Sub Menu_EQHighFrequency1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Each EQ item changes one setting and reads the other back from Preset_TempBuffer for the
    ' selected channel. Choosing frequency 2 on a channel at 8000 with bandwidth 24 calls
    ' SetEQHigh with 10000 and 24, then checks only the second frequency item.
    SetEQHigh(SelectedChannel, 8000, Preset_TempBuffer.EQHighBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHighFrequency1.Checked = True
    MainForm.ContextMenuEQHighFrequency2.Checked = False
    MainForm.ContextMenuEQHighFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQHighFrequency2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHigh(SelectedChannel, 10000, Preset_TempBuffer.EQHighBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHighFrequency1.Checked = False
    MainForm.ContextMenuEQHighFrequency2.Checked = True
    MainForm.ContextMenuEQHighFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQHighFrequency3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHigh(SelectedChannel, 12000, Preset_TempBuffer.EQHighBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHighFrequency1.Checked = False
    MainForm.ContextMenuEQHighFrequency2.Checked = False
    MainForm.ContextMenuEQHighFrequency3.Checked = True
  End Sub

  Public Sub Menu_EQHighBandwidth1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Bandwidth items 1 to 3 stand for 12, 24 and 36 in every band; the frequency stays at the
    ' channel's current value.
    SetEQHigh(SelectedChannel, Preset_TempBuffer.EQHighFrequency(SelectedChannel), 12)
    MainForm.ContextMenuEQHighBandwidth1.Checked = True
    MainForm.ContextMenuEQHighBandwidth2.Checked = False
    MainForm.ContextMenuEQHighBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQHighBandwidth2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHigh(SelectedChannel, Preset_TempBuffer.EQHighFrequency(SelectedChannel), 24)
    MainForm.ContextMenuEQHighBandwidth1.Checked = False
    MainForm.ContextMenuEQHighBandwidth2.Checked = True
    MainForm.ContextMenuEQHighBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQHighBandwidth3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHigh(SelectedChannel, Preset_TempBuffer.EQHighFrequency(SelectedChannel), 36)
    MainForm.ContextMenuEQHighBandwidth1.Checked = False
    MainForm.ContextMenuEQHighBandwidth2.Checked = False
    MainForm.ContextMenuEQHighBandwidth3.Checked = True
  End Sub

  Public Sub Menu_EQHiMidFrequency1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The hi-mid frequency items map to 3000, 4000 and 5000.
    SetEQHiMid(SelectedChannel, 3000, Preset_TempBuffer.EQHiMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHiMidFrequency1.Checked = True
    MainForm.ContextMenuEQHiMidFrequency2.Checked = False
    MainForm.ContextMenuEQHiMidFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQHiMidFrequency2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHiMid(SelectedChannel, 4000, Preset_TempBuffer.EQHiMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHiMidFrequency1.Checked = False
    MainForm.ContextMenuEQHiMidFrequency2.Checked = True
    MainForm.ContextMenuEQHiMidFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQHiMidFrequency3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHiMid(SelectedChannel, 5000, Preset_TempBuffer.EQHiMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQHiMidFrequency1.Checked = False
    MainForm.ContextMenuEQHiMidFrequency2.Checked = False
    MainForm.ContextMenuEQHiMidFrequency3.Checked = True
  End Sub

  Public Sub Menu_EQHiMidBandwidth1(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHiMid(SelectedChannel, Preset_TempBuffer.EQHiMidFrequency(SelectedChannel), 12)
    MainForm.ContextMenuEQHiMidBandwidth1.Checked = True
    MainForm.ContextMenuEQHiMidBandwidth2.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQHiMidBandwidth2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHiMid(SelectedChannel, Preset_TempBuffer.EQHiMidFrequency(SelectedChannel), 24)
    MainForm.ContextMenuEQHiMidBandwidth1.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth2.Checked = True
    MainForm.ContextMenuEQHiMidBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQHiMidBandwidth3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQHiMid(SelectedChannel, Preset_TempBuffer.EQHiMidFrequency(SelectedChannel), 36)
    MainForm.ContextMenuEQHiMidBandwidth1.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth2.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth3.Checked = True
  End Sub

  Public Sub Menu_EQLoMidFrequency1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The lo-mid frequency items map to 500, 1000 and 2000.
    SetEQLoMid(SelectedChannel, 500, Preset_TempBuffer.EQLoMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLoMidFrequency1.Checked = True
    MainForm.ContextMenuEQLoMidFrequency2.Checked = False
    MainForm.ContextMenuEQLoMidFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQLoMidFrequency2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLoMid(SelectedChannel, 1000, Preset_TempBuffer.EQLoMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLoMidFrequency1.Checked = False
    MainForm.ContextMenuEQLoMidFrequency2.Checked = True
    MainForm.ContextMenuEQLoMidFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQLoMidFrequency3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLoMid(SelectedChannel, 2000, Preset_TempBuffer.EQLoMidBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLoMidFrequency1.Checked = False
    MainForm.ContextMenuEQLoMidFrequency2.Checked = False
    MainForm.ContextMenuEQLoMidFrequency3.Checked = True
  End Sub

  Public Sub Menu_EQLoMidBandwidth1(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLoMid(SelectedChannel, Preset_TempBuffer.EQLoMidFrequency(SelectedChannel), 12)
    MainForm.ContextMenuEQLoMidBandwidth1.Checked = True
    MainForm.ContextMenuEQLoMidBandwidth2.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQLoMidBandwidth2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLoMid(SelectedChannel, Preset_TempBuffer.EQLoMidFrequency(SelectedChannel), 24)
    MainForm.ContextMenuEQLoMidBandwidth1.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth2.Checked = True
    MainForm.ContextMenuEQLoMidBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQLoMidBandwidth3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLoMid(SelectedChannel, Preset_TempBuffer.EQLoMidFrequency(SelectedChannel), 36)
    MainForm.ContextMenuEQLoMidBandwidth1.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth2.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth3.Checked = True
  End Sub

  Public Sub Menu_EQLowFrequency1(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The low frequency items map to 60, 100 and 150.
    SetEQLow(SelectedChannel, 60, Preset_TempBuffer.EQLowBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLowFrequency1.Checked = True
    MainForm.ContextMenuEQLowFrequency2.Checked = False
    MainForm.ContextMenuEQLowFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQLowFrequency2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLow(SelectedChannel, 100, Preset_TempBuffer.EQLowBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLowFrequency1.Checked = False
    MainForm.ContextMenuEQLowFrequency2.Checked = True
    MainForm.ContextMenuEQLowFrequency3.Checked = False
  End Sub

  Public Sub Menu_EQLowFrequency3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLow(SelectedChannel, 150, Preset_TempBuffer.EQLowBandwidth(SelectedChannel))
    MainForm.ContextMenuEQLowFrequency1.Checked = False
    MainForm.ContextMenuEQLowFrequency2.Checked = False
    MainForm.ContextMenuEQLowFrequency3.Checked = True
  End Sub


  Public Sub Menu_EQLowBandwidth1(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLow(SelectedChannel, Preset_TempBuffer.EQLowFrequency(SelectedChannel), 12)
    MainForm.ContextMenuEQLowBandwidth1.Checked = True
    MainForm.ContextMenuEQLowBandwidth2.Checked = False
    MainForm.ContextMenuEQLowBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQLowBandwidth2(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLow(SelectedChannel, Preset_TempBuffer.EQLowFrequency(SelectedChannel), 24)
    MainForm.ContextMenuEQLowBandwidth1.Checked = False
    MainForm.ContextMenuEQLowBandwidth2.Checked = True
    MainForm.ContextMenuEQLowBandwidth3.Checked = False
  End Sub

  Public Sub Menu_EQLowBandwidth3(ByVal sender As Object, ByVal e As System.EventArgs)
    SetEQLow(SelectedChannel, Preset_TempBuffer.EQLowFrequency(SelectedChannel), 36)
    MainForm.ContextMenuEQLowBandwidth1.Checked = False
    MainForm.ContextMenuEQLowBandwidth2.Checked = False
    MainForm.ContextMenuEQLowBandwidth3.Checked = True
  End Sub

  ''' <summary>
  ''' Rebuilds the high-band check marks from the channel's stored values: all six are cleared, then
  ''' the frequency and bandwidth items that match are checked. A value other than 8000, 10000 or
  ''' 12000, or other than 12, 24 or 36, leaves that group with no check, so these numbers must
  ''' match the ones the handlers above pass.
  ''' </summary>
  Public Sub Set_ContextMenu_EQ_High_Values(ByVal channel As Short)
    MainForm.ContextMenuEQHighFrequency1.Checked = False
    MainForm.ContextMenuEQHighFrequency2.Checked = False
    MainForm.ContextMenuEQHighFrequency3.Checked = False
    MainForm.ContextMenuEQHighBandwidth1.Checked = False
    MainForm.ContextMenuEQHighBandwidth2.Checked = False
    MainForm.ContextMenuEQHighBandwidth3.Checked = False
    Select Case Preset_TempBuffer.EQHighFrequency(channel)
      Case 8000
        MainForm.ContextMenuEQHighFrequency1.Checked = True
      Case 10000
        MainForm.ContextMenuEQHighFrequency2.Checked = True
      Case 12000
        MainForm.ContextMenuEQHighFrequency3.Checked = True
    End Select
    Select Case Preset_TempBuffer.EQHighBandwidth(channel)
      Case 12
        MainForm.ContextMenuEQHighBandwidth1.Checked = True
      Case 24
        MainForm.ContextMenuEQHighBandwidth2.Checked = True
      Case 36
        MainForm.ContextMenuEQHighBandwidth3.Checked = True
    End Select
  End Sub

  ''' <summary>
  ''' Same scheme for the hi-mid band, with 3000, 4000 and 5000.
  ''' </summary>
  Public Sub Set_ContextMenu_EQ_HiMid_Values(ByVal channel As Short)
    MainForm.ContextMenuEQHiMidFrequency1.Checked = False
    MainForm.ContextMenuEQHiMidFrequency2.Checked = False
    MainForm.ContextMenuEQHiMidFrequency3.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth1.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth2.Checked = False
    MainForm.ContextMenuEQHiMidBandwidth3.Checked = False
    Select Case Preset_TempBuffer.EQHiMidFrequency(channel)
      Case 3000
        MainForm.ContextMenuEQHiMidFrequency1.Checked = True
      Case 4000
        MainForm.ContextMenuEQHiMidFrequency2.Checked = True
      Case 5000
        MainForm.ContextMenuEQHiMidFrequency3.Checked = True
    End Select
    Select Case Preset_TempBuffer.EQHiMidBandwidth(channel)
      Case 12
        MainForm.ContextMenuEQHiMidBandwidth1.Checked = True
      Case 24
        MainForm.ContextMenuEQHiMidBandwidth2.Checked = True
      Case 36
        MainForm.ContextMenuEQHiMidBandwidth3.Checked = True
    End Select
  End Sub

  ''' <summary>
  ''' Same scheme for the lo-mid band, with 500, 1000 and 2000.
  ''' </summary>
  Public Sub Set_ContextMenu_EQ_LoMid_Values(ByVal channel As Short)
    MainForm.ContextMenuEQLoMidFrequency1.Checked = False
    MainForm.ContextMenuEQLoMidFrequency2.Checked = False
    MainForm.ContextMenuEQLoMidFrequency3.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth1.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth2.Checked = False
    MainForm.ContextMenuEQLoMidBandwidth3.Checked = False
    Select Case Preset_TempBuffer.EQLoMidFrequency(channel)
      Case 500
        MainForm.ContextMenuEQLoMidFrequency1.Checked = True
      Case 1000
        MainForm.ContextMenuEQLoMidFrequency2.Checked = True
      Case 2000
        MainForm.ContextMenuEQLoMidFrequency3.Checked = True
    End Select
    Select Case Preset_TempBuffer.EQLoMidBandwidth(channel)
      Case 12
        MainForm.ContextMenuEQLoMidBandwidth1.Checked = True
      Case 24
        MainForm.ContextMenuEQLoMidBandwidth2.Checked = True
      Case 36
        MainForm.ContextMenuEQLoMidBandwidth3.Checked = True
    End Select
  End Sub

  ''' <summary>
  ''' Same scheme for the low band, with 60, 100 and 150.
  ''' </summary>
  Public Sub Set_ContextMenu_EQ_Low_Values(ByVal channel As Short)
    MainForm.ContextMenuEQLowFrequency1.Checked = False
    MainForm.ContextMenuEQLowFrequency2.Checked = False
    MainForm.ContextMenuEQLowFrequency3.Checked = False
    MainForm.ContextMenuEQLowBandwidth1.Checked = False
    MainForm.ContextMenuEQLowBandwidth2.Checked = False
    MainForm.ContextMenuEQLowBandwidth3.Checked = False
    Select Case Preset_TempBuffer.EQLowFrequency(channel)
      Case 60
        MainForm.ContextMenuEQLowFrequency1.Checked = True
      Case 100
        MainForm.ContextMenuEQLowFrequency2.Checked = True
      Case 150
        MainForm.ContextMenuEQLowFrequency3.Checked = True
    End Select
    Select Case Preset_TempBuffer.EQLowBandwidth(channel)
      Case 12
        MainForm.ContextMenuEQLowBandwidth1.Checked = True
      Case 24
        MainForm.ContextMenuEQLowBandwidth2.Checked = True
      Case 36
        MainForm.ContextMenuEQLowBandwidth3.Checked = True
    End Select
  End Sub

End Module
