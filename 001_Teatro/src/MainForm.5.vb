Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Mainform tooltips"
    ' Set/Reset tooltip strings
    Public Sub Set_Mainform_Tooltips(ByVal state As Boolean)
        ' True fills every menu tooltip in the UI language and False blanks them. With False the
        ' language is not read at all.
        If state Then
            ' Only the exact string "deutsch" selects German. Any other value, including an empty
            ' one, falls through to English.
            If Main.UILanguage = "deutsch" Then
                ' German
                mnuNewPlaylist.ToolTipText = "Erzeugt eine neue Playlist."
                ' Each branch overwrites only the items it names. An item set here must also be
                ' set in the English branch and blanked in the clear branch, or switching language
                ' or turning tooltips off leaves the German text on it.
                mnuOpenPlaylist.ToolTipText = "Öffnet eine vorhandene Playlist."
                ' The German and English branches set the same items in the same order. When an
                ' item is added or renamed, the two blocks can be compared line by line, and the
                ' clear branch below follows that order too.
                mnuSavePlaylist.ToolTipText = "Speichert die aktuelle Playlist."
                mnuSavePlaylistAs.ToolTipText = "Speichert die aktuelle Playlist unter einem neuen Namen."
                mnuClosePlaylist.ToolTipText = "Schliesst die aktuelle Playlist."
                mnuRecentPlaylists.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                ' The five recent playlist entries share the parent's text and do not name a file.
                mnuRecentPlaylist1.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                mnuRecentPlaylist2.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                mnuRecentPlaylist3.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                mnuRecentPlaylist4.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                mnuRecentPlaylist5.ToolTipText = "Liste der zuletzt verwendeten Playlisten."
                ' Preferences and Quit end the file group. Like every text in this method, their
                ' tooltips only describe the item and do not change what its Click handler does.
                mnuPreferences.ToolTipText = "Öffnet den Einstellungen Dialog."
                mnuQuit.ToolTipText = "Beendet dieses Programm."
                ' Next and previous preset form a pair. They move through the playlist's presets
                ' one step at a time, in opposite directions.
                mnuNextPreset.ToolTipText = "Lädt das nächste Preset."
                mnuPreviousPreset.ToolTipText = "Lädt das vorige Preset."
                ' Keep and Recall are opposites. Keep takes over the changes made to the preset,
                ' and Recall throws them away and returns to the state stored in the playlist.
                mnuKeepPresetChanges.ToolTipText = "Alle Änderungen am aktuellen Preset übernehmen."
                ' vbCrLf splits this tooltip into two lines. The English text for the same item is
                ' a single line.
                mnuRecallPreset.ToolTipText = "Verwirft alle Änderungen am Preset und stellt" & vbCrLf &
                    "den Zustand her, der in der Playlist gespeichert ist."
                ' Reset differs from Recall. Recall goes back to the stored state, while Reset
                ' removes all sounds and settings, which the English text calls default values.
                mnuResetPreset.ToolTipText = "Entfernt alle Sounds und Einstellungen."
                mnuAddPreset.ToolTipText = "Fügt der Playlist ein neues Preset hinzu."
                mnuRemovePreset.ToolTipText = "Entfernt das Preset aus der Playlist."
                mnuRemoveAllPresets.ToolTipText = "Entfernt alle Presets aus der Playlist."
                ' Change_Menu_Shortcut_Keys gives these three preset clipboard items Ctrl+X,
                ' Ctrl+C and Ctrl+V only while tabRight shows page 0. The tooltip text stays the
                ' same on every page, so no tooltip names a key.
                mnuCutPreset.ToolTipText = "Verschiebt das aktuelle Preset in den Zwischespeicher."
                mnuCopyPreset.ToolTipText = "Kopiert das aktuelle Preset in den Zwischespeicher."
                mnuPastePreset.ToolTipText = "Fügt ein Preset aus dem Zwischenspeicher in die Playlist ein."
                mnuRenamePreset.ToolTipText = "Umbenennen des aktuellen Presets."
                mnuPresetlistChangeFont.ToolTipText = "Ändert den Zeichensatz der Preset Liste."
                mnuOpenSound.ToolTipText = "Lädt einen einzelnen Sound in den Kanal."
                mnuSoundPreview.ToolTipText = "Öffnet den Vorschau/Suche Dialog."
                ' The German texts separate the two channel paste items. Insert places the
                ' clipboard channel into the grid at a position, and Paste overwrites an existing
                ' channel with it.
                mnuCutChannel.ToolTipText = "Verschiebt den aktuellen Kanal in den Zwischenspeicher."
                mnuInsertChannel.ToolTipText = "Fügt den Kanal aus dem Zwischenspeicher in das Grid ein."
                mnuCopyChannel.ToolTipText = "Kopiert den aktuellen Kanal in den Zwischenspeicher."
                mnuPasteChannel.ToolTipText = "Überschreibt einen Kanal mit dem Kanal aus dem Zwischenspeicher."
                mnuResetChannel.ToolTipText = "Entfernt alle Sounds und Einstellungen aus dem Kanal."
                ' The move items shift every channel from the selected one onward. The swap items
                ' below exchange only the selected channel and one neighbour.
                mnuMoveChannelsUp.ToolTipText = "Verschiebt alle Kanäle, ab dem gewählten Kanal, um eine Position nach oben."
                mnuMoveChannelsDown.ToolTipText = "Verschiebt alle Kanäle, ab dem gewählten Kanal, um eine Position nach unten."
                mnuSwapWithPreviousChannel.ToolTipText = "Vertauscht den gewählten Kanal mit dem vorigen Kanal."
                mnuSwapWithNextChannel.ToolTipText = "Vertauscht den gewählten Kanal mit dem nächsten Kanal."
                ' The GPIO group repeats the cut, copy, paste, reset and move pattern of the
                ' channel group. Per its texts, it acts only on the channel's GPIO settings.
                mnuCutGPIOs.ToolTipText = "Verschiebt alle GPIO Einstellungen des Kanals in den Zwischenspeicher. "
                mnuCopyGPIOs.ToolTipText = "Kopiert alle GPIO Einstellungen des Kanals in den Zwischenspeicher."
                mnuPasteGPIOs.ToolTipText = "Fügt die GPIO Einstellungen aus dem Zwischenspeicher in den Kanal ein."
                mnuResetGPIOs.ToolTipText = "Entfernt alle GPIO Einstellungen aus dem Kanal."
                mnuMoveGPIOsUp.ToolTipText = "Verschiebt alle GPIO Einstellungen, ab dem gewählten Kanal, um eine Position nach oben."
                mnuMoveGPIOsDown.ToolTipText = "Verschiebt alle GPIO Einstellungen, ab dem gewählten Kanal, um eine Position nach unten."
                ' The four Info items act on the text of the 'Info' field. Clear only empties the
                ' field and does not use the clipboard.
                mnuCutInfo.ToolTipText = "Verschiebt den Inhalt des 'Info' Feldes in den Zwischenspeicher."
                mnuCopyInfo.ToolTipText = "Kopiert den Inhalt des 'Info' Feldes in den Zwischenspeicher."
                mnuPasteInfo.ToolTipText = "Fügt den Text aus dem Zwischenspeicher in das 'Info' Feld ein."
                mnuClearInfo.ToolTipText = "Entfernt den Text aus dem 'Info' Feld."
                mnuCueList.ToolTipText = "Öffnet den Cue List Dialog."
                mnuMidiMatrix.ToolTipText = "Öffnet den MIDI Matrix Dialog."
                mnuRangeEditor.ToolTipText = "Öffnet den Bereich Editor Dialog."
                ' Sound list entries can be sounds or captions, which is why most texts in this
                ' group name both.
                mnuSoundListAddSounds.ToolTipText = "Fügt einen oder mehrere Sounds der Soundliste hinzu."
                mnuSoundListRemoveSounds.ToolTipText = "Entfernt einen Sound/Überschrift Eintrag aus der Soundliste."
                ' Removal works at three scopes: one entry from the list, one sound from every
                ' channel of the current preset, and one sound from every channel of every preset.
                mnuSoundlistRemoveSoundFromAllChannels.ToolTipText = "Entfernt den gewählten Sound aus allen Kanälen des aktuellen Presets."
                mnuSoundlistRemoveSoundFromAllPresets.ToolTipText = "Entfernt den gewählten Sound aus allen Kanälen und Presets."
                mnuSoundListRemoveAllSounds.ToolTipText = "Entfernt alle Sound/Überschrift Einträge aus dem aktuellen Kanal."
                ' Like the Recall text, this German tooltip is split in two by vbCrLf. The English
                ' text for the same item is a single line.
                mnuSoundListCutSound.ToolTipText = "Verschiebt den Sound/Überschrift Eintrag in den Zwischenspeicher" & vbCrLf &
                    "und entfernt ihn aus dem Kanal."
                ' Copy and paste here, together with Cut above, are the sound list items that
                ' Change_Menu_Shortcut_Keys gives Ctrl+X, Ctrl+C and Ctrl+V while tabRight shows
                ' page 1.
                mnuSoundListCopySound.ToolTipText = "Kopiert den Sound/Überschrift Eintrag in den Zwischenspeicher."
                mnuSoundListPasteSound.ToolTipText = "Fügt den Sound/Überschrift Eintrag aus dem Zwischenspeicher in den Kanal ein."
                mnuSoundListMoveUp.ToolTipText = "Verschiebt den Sound/Überschrift Eintrag um eine Position nach oben."
                mnuSoundListMoveDown.ToolTipText = "Verschiebt den Sound/Überschrift Eintrag um eine Position nach unten."
                mnuSoundListReplaceSound.ToolTipText = "Öffnet eine Dateiauswahl zum ersetzen des gewählten Sounds."
                mnuSoundListSearchSound.ToolTipText = "Öffnet den Dialog für die Soundsuche."
                ' These two items open the current channel's sound in an editor.
                ' mnuAudioEditorInternal and mnuAudioEditorExternal further down open the editors
                ' without naming a sound.
                mnuOpenSoundInInternalWaveEditor.ToolTipText = "Öffnet den Sound des aktuellen Kanals im internen Audio Editor."
                mnuOpenSoundInExternalAudioEditor.ToolTipText = "Öffnet den Sound des aktuelle Kanals im externen Audio Bearbeitungsprogramm."
                mnuSoundlistInsertCaption.ToolTipText = "Fügt eine neue Überschrift in die Soundliste ein."
                mnuSoundlistRenameCaption.ToolTipText = "Ändert den Text der aktuell ausgewählten Überschrift."
                mnuSoundlistRandomPlayback.ToolTipText = "Spielt Sounds aus der Soundliste in zufälliger Abfolge."
                mnuSoundListDisplayFullPath.ToolTipText = "Zeigt den vollen Pfad des Sounds an."
                mnuSoundlistShowInExplorer.ToolTipText = "Zeigt en ausgewählten Sound im Windows Explorer an."
                mnuSoundlistFocusSounds.ToolTipText = "Die Sounds in jeder Grid Soundliste werden in den sichtbaren Bereich geholt."
                mnuShowSoundInfo.ToolTipText = "Zeigt den Soundinfo Bereich unterhalb der Soundliste an."
                mnuSoundListChangeFont.ToolTipText = "Ändert den Zeichensatz der Soundliste."
                ' The grid layout items read and write view settings files. The tracksheet items
                ' below save or print the channel assignment.
                mnuOpenGridLayout.ToolTipText = "Öffnet eine Datei mit den Ansichtseinstellungen für das Grid."
                mnuSaveGridLayout.ToolTipText = "Speichert die Ansichtseinstellungen des Grids in eine Datei."
                mnuSaveTracksheet.ToolTipText = "Speichert die aktuelle Kanalbelegung als Spurenplan."
                mnuPrintTracksheet.ToolTipText = "Druckt die aktuelle Kanalbelegung als Spurenplan."
                mnuGlobalFontSettings.ToolTipText = "Zeichensatzeinstellungen für das Grid."
                mnuGridFont.ToolTipText = "Ändert den Zeichensatz für das Grid."
                mnuColumnHeaderFont.ToolTipText = "Ändert den Zeichensatz der Grid Spaltenköpfe."
                mnuRowHeaderFont.ToolTipText = "Ändert den Zeichensatz der Grid Zeilenköpfe."
                mnuGlobalStyleReset.ToolTipText = "Setzt alle Grid Einstellungen auf den Standardwert."
                mnuColumnsSetup.ToolTipText = "Öffnet einen Dialog für die Spalteneinstellung des Grids."
                ' Frozen columns stay at the start of the grid while the other columns scroll, as
                ' the English text for this item puts it.
                mnuFixedColumns.ToolTipText = "Wählt die Anzahl der eingefrorenen Spalten am Anfang der Grids."
                mnuRowHeightPlus.ToolTipText = "Vergrössert die Zeilenhöhe der Kanäle im Grid."
                mnuRowHeightMinus.ToolTipText = "Verringert die Zeilenhöhe der Kanäle im Grid."
                ' The log group works on the log list. Open and save deal with files, and the
                ' remaining items edit, clear or print the list in place.
                mnuOpenLogfile.ToolTipText = "Öffnet eine bestehende Log Liste. "
                mnuSaveLogfile.ToolTipText = "Speichert die aktuelle Log Liste ab."
                mnuEnableLogging.ToolTipText = "Aktiviert die Log Funktion."
                mnuLogInsertRow.ToolTipText = "Fügt eine Zeile in die Log Liste ein."
                mnuLogDeleteRow.ToolTipText = "Löscht eine Zeile aus der Log Liste."
                mnuLogClear.ToolTipText = "Löscht die komplette Log Liste."
                mnuPrintLogReport.ToolTipText = "Druckt die Log Liste aus."
                ' Both items show or hide a part of the window, so one text covers both directions
                ' of the toggle.
                mnuPresetChannelControl.ToolTipText = "Zeigt/Versteckt den Preset/Kanal Bereich."
                mnuTouchscreen.ToolTipText = "Zeigt/Versteckt die Touchscreen Anzeige."
                mnuAudioEditorInternal.ToolTipText = "Öffnet den internen Audio Editor."
                mnuAudioEditorExternal.ToolTipText = "Öffnet den externen Audio Editor."
                mnuCDRipping.ToolTipText = "Öffnet den Dialog zum CD einlesen."
                ' Archiving is the parent entry. Backup and Restore below name the two dialogs it
                ' leads to.
                mnuArchiving.ToolTipText = "Archivieren/Wiederherstellen von Sounds und Playlisten."
                mnuBackup.ToolTipText = "Öffnet den Archivierungsdialog."
                mnuRestore.ToolTipText = "Öffnet den Wiederherstellungsdialog."
                mnuManual.ToolTipText = "Öffnet die Bedienungsanleitung."
                mnuReleaseNotes.ToolTipText = "Öffnet die Versionshinweise."
                ' The German branch ends with the same item as the English branch, which keeps the
                ' two lists the same length.
                mnuAboutTeatro.ToolTipText = "Informationen über diese Software."
            Else
                ' English
                mnuNewPlaylist.ToolTipText = "Creates a new playlist."
                ' The English texts follow the German ones item by item but are not word-for-word
                ' translations. For example, German describes removing one sound list entry, while
                ' English speaks of entries.
                mnuOpenPlaylist.ToolTipText = "Opens an existing playlist."
                mnuSavePlaylist.ToolTipText = "Saves the currently loaded playlist to disk."
                mnuSavePlaylistAs.ToolTipText = "Saves the currently loaded playlist to disk while applying a different filename."
                mnuClosePlaylist.ToolTipText = "Closes the currently loaded playlist."
                mnuRecentPlaylists.ToolTipText = "List of most recently used playlists."
                ' As in German, the five recent entries repeat their parent's sentence instead of
                ' naming a playlist file.
                mnuRecentPlaylist1.ToolTipText = "List of most recently used playlists."
                mnuRecentPlaylist2.ToolTipText = "List of most recently used playlists."
                mnuRecentPlaylist3.ToolTipText = "List of most recently used playlists."
                mnuRecentPlaylist4.ToolTipText = "List of most recently used playlists."
                mnuRecentPlaylist5.ToolTipText = "List of most recently used playlists."
                mnuPreferences.ToolTipText = "Opens the preferences dialog."
                mnuQuit.ToolTipText = "Closes this program."
                mnuNextPreset.ToolTipText = "Loads the next preset."
                mnuPreviousPreset.ToolTipText = "Loads the previous preset."
                ' The English text says Saves where the German one says take over the changes.
                ' Both describe the same item.
                mnuKeepPresetChanges.ToolTipText = "Saves all changes to the current preset."
                mnuRecallPreset.ToolTipText = "Recalls the current preset while skipping all changes."
                mnuResetPreset.ToolTipText = "Sets the current preset to default values."
                mnuAddPreset.ToolTipText = "Adds a new preset to the playlist."
                mnuRemovePreset.ToolTipText = "Removes a preset from the playlist."
                mnuRemoveAllPresets.ToolTipText = "Removes all presets from the playlist."
                ' The English texts use "clipboard" wherever the German texts use
                ' "Zwischenspeicher".
                mnuCutPreset.ToolTipText = "Moves the current preset into the clipboard."
                mnuCopyPreset.ToolTipText = "Copies the current preset into the clipboard."
                mnuPastePreset.ToolTipText = "Pastes the preset from the clipboard into the playlist."
                mnuRenamePreset.ToolTipText = "Renames the current preset."
                mnuPresetlistChangeFont.ToolTipText = "Changes the preset list font and its characteristics."
                mnuOpenSound.ToolTipText = "Loads a single sound into the channel."
                mnuSoundPreview.ToolTipText = "Opens the Preview/Search dialog."
                mnuCutChannel.ToolTipText = "Moves the current channel into the clipboard."
                ' English draws the same split as German. Insert adds the clipboard channel at the
                ' current position, and Paste writes over the current channel.
                mnuInsertChannel.ToolTipText = "Inserts a channel from the clipboard at the current position."
                mnuCopyChannel.ToolTipText = "Copies a channel into the clipboard."
                mnuPasteChannel.ToolTipText = "Pastes the clipboard contents into the current channel."
                mnuResetChannel.ToolTipText = "Resets all channel settings to default."
                mnuMoveChannelsUp.ToolTipText = "Moves all channels up by one position, beginning at the selected channel."
                mnuMoveChannelsDown.ToolTipText = "Moves all channels down by one position, beginning at the selected channel."
                mnuSwapWithPreviousChannel.ToolTipText = "Swaps the selected channel with the previous channel."
                mnuSwapWithNextChannel.ToolTipText = "Swaps the selected channel with the next channel."
                ' The English GPIO texts are shorter than the German ones. The move items here
                ' leave out the "from the selected channel onward" wording.
                mnuCutGPIOs.ToolTipText = "Moves all GPIO settings into the clipboard."
                mnuCopyGPIOs.ToolTipText = "Copies all GPIO settings into the clipboard."
                mnuPasteGPIOs.ToolTipText = "Pastes the GPIO settings from the clipboard into the channel."
                mnuResetGPIOs.ToolTipText = "Removes all GPIO settings from the channel."
                mnuMoveGPIOsUp.ToolTipText = "Moves all GPIO settings up by one channel position."
                mnuMoveGPIOsDown.ToolTipText = "Moves all GPIO settings down by one channel position."
                mnuCutInfo.ToolTipText = "Moves the contents of the 'Info' field into the clipboard."
                mnuCopyInfo.ToolTipText = "Copies the contents of the 'Info' field into the clipboard."
                mnuPasteInfo.ToolTipText = "Pastes the content of the clipboard into the 'Info' field."
                mnuClearInfo.ToolTipText = "Removes the text from the 'Info' field."
                mnuCueList.ToolTipText = "Opens the cue list dialog."
                mnuMidiMatrix.ToolTipText = "Opens the MIDI matrix dialog."
                mnuRangeEditor.ToolTipText = "Opens the range editor dialog."
                mnuSoundListAddSounds.ToolTipText = "Adds one or more sounds to the soundlist of a channel."
                mnuSoundListRemoveSounds.ToolTipText = "Removes sound/caption entries from the soundlist."
                mnuSoundlistRemoveSoundFromAllChannels.ToolTipText = "Removes a specific sound from all channels of the current preset."
                mnuSoundlistRemoveSoundFromAllPresets.ToolTipText = "Removes a specific sound from all channels in all presets."
                mnuSoundListRemoveAllSounds.ToolTipText = "Removes all sound/caption entries from the channel."
                ' Unlike the German text for this item, the English one has no vbCrLf and shows as
                ' one line.
                mnuSoundListCutSound.ToolTipText = "Moves sound/caption entries into the clipboard."
                mnuSoundListCopySound.ToolTipText = "Copies sound/caption entries into the clipboard."
                mnuSoundListPasteSound.ToolTipText = "Pastes sound/caption entries from the clipboard into the soundlist."
                mnuSoundListMoveUp.ToolTipText = "Moves the sound/caption entry up by one position."
                mnuSoundListMoveDown.ToolTipText = "Moves the sound/caption entry down by one position."
                mnuSoundListReplaceSound.ToolTipText = "Opens a new sound to replace the currently selected sound."
                mnuSoundListSearchSound.ToolTipText = "Opens a dialog for sound search."
                ' The item is named after a wave editor, but both language texts call it the
                ' internal audio editor.
                mnuOpenSoundInInternalWaveEditor.ToolTipText = "Opens the sound of the current channel in the internal audio edior."
                mnuOpenSoundInExternalAudioEditor.ToolTipText = "Opens the sound of the current channel in the external audio editing programme."
                mnuSoundlistInsertCaption.ToolTipText = "Adds a new caption to the sound list."
                mnuSoundlistRenameCaption.ToolTipText = "Changes the text of the currently selected caption."
                mnuSoundlistRandomPlayback.ToolTipText = "Plays sounds from the soundlist randomly."
                mnuSoundListDisplayFullPath.ToolTipText = "Shows the full path of the sounds."
                mnuSoundlistShowInExplorer.ToolTipText = "Displays the selected sound in Windows Explorer."
                mnuSoundlistFocusSounds.ToolTipText = "The sounds in each sound list are brought into the visible area."
                mnuShowSoundInfo.ToolTipText = "Shows the sound info box at the bottom of the soundlist."
                mnuSoundListChangeFont.ToolTipText = "Changes the soundlist font and its characteristics."
                ' The English texts call the grid layout a user layout of the channel grid. The
                ' file it opens holds the same view settings the German text describes.
                mnuOpenGridLayout.ToolTipText = "Opens a user layout for the channel grid."
                mnuSaveGridLayout.ToolTipText = "Saves the current channel grid layout."
                mnuSaveTracksheet.ToolTipText = "Saves the current tracksheet."
                mnuPrintTracksheet.ToolTipText = "Prints the current tracksheet."
                mnuGlobalFontSettings.ToolTipText = "Font settings for the channel grid."
                mnuGridFont.ToolTipText = "Changes the channel grid font and its characteristics."
                mnuColumnHeaderFont.ToolTipText = "Changes the column header font."
                mnuRowHeaderFont.ToolTipText = "Changes the row header font."
                mnuGlobalStyleReset.ToolTipText = "Sets all grid setings back to the default settings."
                ' The column setup item opens a dialog. The fixed column and row height items
                ' below change the grid directly, as their texts say.
                mnuColumnsSetup.ToolTipText = "Opens a dialog für the column settings of the Grid."
                mnuFixedColumns.ToolTipText = "Sets the number of frozen columns at the beginning of the channel grid."
                mnuRowHeightPlus.ToolTipText = "Increases the row height of the channels."
                mnuRowHeightMinus.ToolTipText = "Decreases the row height of the channels."
                mnuOpenLogfile.ToolTipText = "Opens a previously saved log file."
                mnuSaveLogfile.ToolTipText = "Saves the current log file."
                mnuEnableLogging.ToolTipText = "Enables the logging function."
                mnuLogInsertRow.ToolTipText = "Inserts a row into the log list."
                mnuLogDeleteRow.ToolTipText = "Deletes a row from the log list."
                mnuLogClear.ToolTipText = "Clears the current log list."
                mnuPrintLogReport.ToolTipText = "Prints the current log list."
                mnuPresetChannelControl.ToolTipText = "Show/Hide the Preset/Channel control section."
                mnuTouchscreen.ToolTipText = "Show/Hide the touchscreen display."
                mnuAudioEditorInternal.ToolTipText = "Opens the internal audio editor."
                ' Only the English text for this item mentions that the external editor must be
                ' defined in Preferences.
                mnuAudioEditorExternal.ToolTipText = "Opens the external audio editor (if defined in Preferences)."
                mnuCDRipping.ToolTipText = "Opens the CD ripping dialog."
                mnuArchiving.ToolTipText = "Archive or restore sounds and playlists."
                mnuBackup.ToolTipText = "Opens the backup dialog for sounds and playlists."
                mnuRestore.ToolTipText = "Opens the restore dialog for sounds and playlists."
                mnuManual.ToolTipText = "Opens the user manual."
                mnuReleaseNotes.ToolTipText = "Opens the release notes."
                ' This is the last assignment of the English branch. When state is True, one of
                ' the two branches runs, and each sets text on every item it lists.
                mnuAboutTeatro.ToolTipText = "Information about this software."
            End If
        Else  ' empty all tooltips 
            ' Blanking uses String.Empty for every item, so reading ToolTipText afterwards gives
            ' an empty string, not Nothing.
            mnuNewPlaylist.ToolTipText = String.Empty
            ' Writing an empty text, instead of skipping the items, lets a False call undo an
            ' earlier True call while the program runs. The items stay blank until the method is
            ' called with True again.
            mnuOpenPlaylist.ToolTipText = String.Empty
            mnuSavePlaylist.ToolTipText = String.Empty
            mnuSavePlaylistAs.ToolTipText = String.Empty
            mnuClosePlaylist.ToolTipText = String.Empty
            mnuRecentPlaylists.ToolTipText = String.Empty
            ' The five recent playlist entries are blanked like every other item. A later True
            ' call gives them the shared sentence again.
            mnuRecentPlaylist1.ToolTipText = String.Empty
            mnuRecentPlaylist2.ToolTipText = String.Empty
            mnuRecentPlaylist3.ToolTipText = String.Empty
            mnuRecentPlaylist4.ToolTipText = String.Empty
            mnuRecentPlaylist5.ToolTipText = String.Empty
            mnuPreferences.ToolTipText = String.Empty
            mnuQuit.ToolTipText = String.Empty
            mnuNextPreset.ToolTipText = String.Empty
            mnuPreviousPreset.ToolTipText = String.Empty
            mnuKeepPresetChanges.ToolTipText = String.Empty
            mnuRecallPreset.ToolTipText = String.Empty
            mnuResetPreset.ToolTipText = String.Empty
            mnuAddPreset.ToolTipText = String.Empty
            mnuRemovePreset.ToolTipText = String.Empty
            mnuRemoveAllPresets.ToolTipText = String.Empty
            mnuCutPreset.ToolTipText = String.Empty
            mnuCopyPreset.ToolTipText = String.Empty
            mnuPastePreset.ToolTipText = String.Empty
            mnuRenamePreset.ToolTipText = String.Empty
            mnuPresetlistChangeFont.ToolTipText = String.Empty
            mnuOpenSound.ToolTipText = String.Empty
            mnuSoundPreview.ToolTipText = String.Empty
            ' The channel group is blanked in the same order in which both language branches fill
            ' it.
            mnuCutChannel.ToolTipText = String.Empty
            mnuInsertChannel.ToolTipText = String.Empty
            mnuCopyChannel.ToolTipText = String.Empty
            mnuPasteChannel.ToolTipText = String.Empty
            mnuResetChannel.ToolTipText = String.Empty
            mnuMoveChannelsUp.ToolTipText = String.Empty
            mnuMoveChannelsDown.ToolTipText = String.Empty
            mnuSwapWithPreviousChannel.ToolTipText = String.Empty
            mnuSwapWithNextChannel.ToolTipText = String.Empty
            mnuCutGPIOs.ToolTipText = String.Empty
            mnuCopyGPIOs.ToolTipText = String.Empty
            mnuPasteGPIOs.ToolTipText = String.Empty
            mnuResetGPIOs.ToolTipText = String.Empty
            mnuMoveGPIOsUp.ToolTipText = String.Empty
            mnuMoveGPIOsDown.ToolTipText = String.Empty
            mnuCutInfo.ToolTipText = String.Empty
            mnuCopyInfo.ToolTipText = String.Empty
            mnuPasteInfo.ToolTipText = String.Empty
            mnuClearInfo.ToolTipText = String.Empty
            mnuCueList.ToolTipText = String.Empty
            mnuMidiMatrix.ToolTipText = String.Empty
            mnuRangeEditor.ToolTipText = String.Empty
            mnuSoundListAddSounds.ToolTipText = String.Empty
            mnuSoundListRemoveSounds.ToolTipText = String.Empty
            mnuSoundlistRemoveSoundFromAllChannels.ToolTipText = String.Empty
            mnuSoundlistRemoveSoundFromAllPresets.ToolTipText = String.Empty
            mnuSoundListRemoveAllSounds.ToolTipText = String.Empty
            ' Blanking tooltips does not touch ShortcutKeys or ShowShortcutKeys.
            ' Change_Menu_Shortcut_Keys still moves Ctrl+X, Ctrl+C and Ctrl+V between these items
            ' and the preset items.
            mnuSoundListCutSound.ToolTipText = String.Empty
            mnuSoundListCopySound.ToolTipText = String.Empty
            mnuSoundListPasteSound.ToolTipText = String.Empty
            mnuSoundListMoveUp.ToolTipText = String.Empty
            mnuSoundListMoveDown.ToolTipText = String.Empty
            mnuSoundListReplaceSound.ToolTipText = String.Empty
            mnuSoundListSearchSound.ToolTipText = String.Empty
            mnuOpenSoundInInternalWaveEditor.ToolTipText = String.Empty
            mnuOpenSoundInExternalAudioEditor.ToolTipText = String.Empty
            mnuSoundlistInsertCaption.ToolTipText = String.Empty
            mnuSoundlistRenameCaption.ToolTipText = String.Empty
            mnuSoundlistRandomPlayback.ToolTipText = String.Empty
            mnuSoundListDisplayFullPath.ToolTipText = String.Empty
            mnuSoundlistShowInExplorer.ToolTipText = String.Empty
            mnuSoundlistFocusSounds.ToolTipText = String.Empty
            mnuShowSoundInfo.ToolTipText = String.Empty
            mnuSoundListChangeFont.ToolTipText = String.Empty
            mnuOpenGridLayout.ToolTipText = String.Empty
            mnuSaveGridLayout.ToolTipText = String.Empty
            mnuSaveTracksheet.ToolTipText = String.Empty
            mnuPrintTracksheet.ToolTipText = String.Empty
            mnuGlobalFontSettings.ToolTipText = String.Empty
            mnuGridFont.ToolTipText = String.Empty
            ' The color items are only ever blanked here. Neither language branch assigns them a
            ' text.
            mnuGridFontColor.ToolTipText = String.Empty
            mnuRowColor.ToolTipText = String.Empty
            mnuAlternatingRowColor.ToolTipText = String.Empty
            mnuGridBorderColor.ToolTipText = String.Empty
            ' In this branch the header font items sit between the color items. Of these, only the
            ' font items get text in the language branches.
            mnuColumnHeaderFont.ToolTipText = String.Empty
            mnuColumnHeaderFontColor.ToolTipText = String.Empty
            mnuColumnHeaderBackColor.ToolTipText = String.Empty
            mnuRowHeaderFont.ToolTipText = String.Empty
            mnuRowHeaderFontColor.ToolTipText = String.Empty
            mnuRowHeaderBackColor.ToolTipText = String.Empty
            mnuRowHighlightColor.ToolTipText = String.Empty
            mnuChannelSelectionColor.ToolTipText = String.Empty
            mnuGridBackgroundColor.ToolTipText = String.Empty
            ' From here on, the blanked items are again the ones the language branches fill, in
            ' the same order.
            mnuGlobalStyleReset.ToolTipText = String.Empty
            mnuColumnsSetup.ToolTipText = String.Empty
            mnuFixedColumns.ToolTipText = String.Empty
            mnuRowHeightPlus.ToolTipText = String.Empty
            mnuRowHeightMinus.ToolTipText = String.Empty
            mnuOpenLogfile.ToolTipText = String.Empty
            mnuSaveLogfile.ToolTipText = String.Empty
            mnuEnableLogging.ToolTipText = String.Empty
            mnuLogInsertRow.ToolTipText = String.Empty
            mnuLogDeleteRow.ToolTipText = String.Empty
            mnuLogClear.ToolTipText = String.Empty
            mnuPrintLogReport.ToolTipText = String.Empty
            mnuPresetChannelControl.ToolTipText = String.Empty
            mnuTouchscreen.ToolTipText = String.Empty
            mnuAudioEditorInternal.ToolTipText = String.Empty
            mnuAudioEditorExternal.ToolTipText = String.Empty
            mnuCDRipping.ToolTipText = String.Empty
            mnuArchiving.ToolTipText = String.Empty
            mnuBackup.ToolTipText = String.Empty
            mnuRestore.ToolTipText = String.Empty
            mnuManual.ToolTipText = String.Empty
            mnuReleaseNotes.ToolTipText = String.Empty
            ' This is the last item of the clear branch. Any item added to the language branches
            ' needs a matching line in this branch.
            mnuAboutTeatro.ToolTipText = String.Empty
        End If
    End Sub
#End Region

#Region "Tabpages on the left side"
    ' Switching tabpages shows the row height trackbar only on the first tabpage
    Private Sub tabLeft_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tabLeft.SelectedIndexChanged
        ' Indices outside 0 to 2, such as -1 when no page is selected, leave the trackbar and its
        ' label as they were.
        Select Case tabLeft.SelectedIndex
            ' The row height trackbar and its label are visible only on page 0. Every other
            ' handled page hides both.
            Case 0
                SfTrackBar_GridRowHeight.Visible = True
                lblRowHeight.Visible = True
            ' Refresh_T3_Interface is set outside this method. Here it is only read and then
            ' cleared before the refresh runs.
            Case 1 ' Audio tab
                ' The flag is cleared before the click, so the refresh runs once per request. A
                ' tab change raised from inside the click handler then does not repeat it.
                If Refresh_T3_Interface Then
                    Refresh_T3_Interface = False
                    ' PerformClick runs the same Click handler a user click on this button would
                    ' run.
                    rbtn_Channels_1to8.PerformClick()
                End If
                ' The trackbar and label are hidden after the refresh click has run. If the click
                ' handler made them visible, they still end up hidden on page 1.
                SfTrackBar_GridRowHeight.Visible = False
                lblRowHeight.Visible = False
            ' The GPIO page hides the trackbar and label just like page 1, but without the refresh
            ' step.
            Case 2 ' GPIO tab
                SfTrackBar_GridRowHeight.Visible = False
                lblRowHeight.Visible = False
        End Select
    End Sub
#End Region

#Region "Tabpages on the right side"
    ' Switching tabpages cause the redefinition of Mainmenu hotkeys
    Private Sub tabRight_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tabRight.SelectedIndexChanged
        ' The selected index is passed on unchanged. The page order in tabRight must therefore
        ' match the cases in Change_Menu_Shortcut_Keys: 0 playlist, 1 sound list, 2 GPIO.
        Change_Menu_Shortcut_Keys(tabRight.SelectedIndex)
    End Sub
#End Region

#Region "Change_Menu_Shortcut_Keys"
    ' $MENU$ Mainform: Change shortcutkeys by selecting various tabpages
    Public Sub Change_Menu_Shortcut_Keys(ByVal index As Integer)
        ' Ctrl+X, Ctrl+C and Ctrl+V belong to at most one group at a time. The preset items hold
        ' them on page 0, the sound list items on page 1, and neither group on page 2. Any other
        ' index leaves the current assignment in place. Because the method is public, calling it
        ' with the current page index puts the keys in step without a tab change.
        Select Case index
            ' Example: a user switches tabRight from page 1 to page 0. SelectedIndexChanged passes
            ' 0, the sound list items give up Ctrl+X, Ctrl+C and Ctrl+V, and the preset items take
            ' them, so Ctrl+C now copies the current preset.
            Case 0 ' Playlist tab selected
                ' $MENU$ Mainform: Remove hotkeys for sound list functions 
                mnuSoundListCutSound.ShortcutKeys = Keys.None
                ' Each case clears the group that loses the keys before it assigns the other
                ' group. Within one call, the two groups therefore never hold the same key at
                ' once.
                mnuSoundListCopySound.ShortcutKeys = Keys.None
                mnuSoundListPasteSound.ShortcutKeys = Keys.None
                ' ShowShortcutKeys False also hides the key text in the menu, so the menu does not
                ' show a key that no longer triggers the item.
                mnuSoundListCutSound.ShowShortcutKeys = False
                mnuSoundListCopySound.ShowShortcutKeys = False
                mnuSoundListPasteSound.ShowShortcutKeys = False
                ' $MENU$ Mainform: Assign hotkeys for playlist functions
                mnuCutPreset.ShortcutKeys = (Keys.X Or Keys.Control)
                mnuCopyPreset.ShortcutKeys = (Keys.C Or Keys.Control)
                mnuPastePreset.ShortcutKeys = (Keys.V Or Keys.Control)
                ' ShowShortcutKeys True shows the key text, such as Ctrl+X, next to the item,
                ' matching the keys just assigned.
                mnuCutPreset.ShowShortcutKeys = True
                mnuCopyPreset.ShowShortcutKeys = True
                mnuPastePreset.ShowShortcutKeys = True
            ' The sound list case mirrors case 0 with the groups swapped. A new clipboard item
            ' added to one group needs its key cleared in the other cases as well.
            Case 1 ' Soundlist selected
                ' $MENU$ Mainform: Remove hotkeys for playlist functions
                mnuCutPreset.ShortcutKeys = Keys.None
                ' Example: switching from page 0 to page 1 passes 1. The preset items lose Ctrl+X,
                ' Ctrl+C and Ctrl+V and their key text, and the sound list items get both, so
                ' Ctrl+V then pastes a sound list entry.
                mnuCopyPreset.ShortcutKeys = Keys.None
                mnuPastePreset.ShortcutKeys = Keys.None
                mnuCutPreset.ShowShortcutKeys = False
                mnuCopyPreset.ShowShortcutKeys = False
                mnuPastePreset.ShowShortcutKeys = False
                ' $MENU$ Mainform: Assign hotkeys for sound list functions 
                mnuSoundListCutSound.ShortcutKeys = (Keys.X Or Keys.Control)
                mnuSoundListCopySound.ShortcutKeys = (Keys.C Or Keys.Control)
                mnuSoundListPasteSound.ShortcutKeys = (Keys.V Or Keys.Control)
                mnuSoundListCutSound.ShowShortcutKeys = True
                mnuSoundListCopySound.ShowShortcutKeys = True
                mnuSoundListPasteSound.ShowShortcutKeys = True

            ' With both groups cleared, no menu item claims Ctrl+X/C/V on the GPIO page, so those
            ' keys reach the focused control.
            Case 2 ' GPIO selected
                ' $MENU$ Mainform: Remove hotkeys for playlist functions
                mnuCutPreset.ShortcutKeys = Keys.None
                ' Case 2 repeats the clearing steps of cases 0 and 1 and assigns nothing. For
                ' example, leaving page 1 for page 2 takes the keys from the sound list items and
                ' hands them to no other item.
                mnuCopyPreset.ShortcutKeys = Keys.None
                mnuPastePreset.ShortcutKeys = Keys.None
                mnuCutPreset.ShowShortcutKeys = False
                mnuCopyPreset.ShowShortcutKeys = False
                mnuPastePreset.ShowShortcutKeys = False
                ' $MENU$ Mainform: Remove hotkeys for sound list functions 
                mnuSoundListCutSound.ShortcutKeys = Keys.None
                mnuSoundListCopySound.ShortcutKeys = Keys.None
                mnuSoundListPasteSound.ShortcutKeys = Keys.None
                mnuSoundListCutSound.ShowShortcutKeys = False
                mnuSoundListCopySound.ShowShortcutKeys = False
                ' After case 2, neither group shows key text, so the menu shows no Ctrl+X, Ctrl+C
                ' or Ctrl+V while the GPIO page is open.
                mnuSoundListPasteSound.ShowShortcutKeys = False
        End Select
    End Sub
#End Region

#Region "Options panel functions"
    ' selecting channel with HScrollbar at options panel
    Private Sub hscOptionsChannelNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hscOptionsChannelNumber.ValueChanged
        ' Holding Ctrl snaps the scrollbar back to the current channel, so scrolling with Ctrl
        ' down never changes the selection. Setting Value raises ValueChanged again when the value
        ' differs. That nested call finds both values equal and selects nothing. SelectedChannel
        ' must lie within the scrollbar's Minimum to Maximum range, or the assignment throws
        ' ArgumentOutOfRangeException.
        If My.Computer.Keyboard.CtrlKeyDown Then hscOptionsChannelNumber.Value = SelectedChannel
        ' The comparison skips reselecting the channel that is already selected, which also ends
        ' the nested call above. CShort throws OverflowException for scrollbar values outside the
        ' Int16 range of -32768 to 32767.
        If SelectedChannel <> hscOptionsChannelNumber.Value Then SelectChannel(CShort(hscOptionsChannelNumber.Value))
    End Sub

    ' Functionality to enable or disable Equalizer on currently selected channel
    Private Sub chkEQEnable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEQEnable.Click
        ' With AutoCheck on, the checkbox toggles itself before raising Click, so Checked already
        ' holds the new state here. Code that sets Checked directly does not raise Click, so
        ' showing a channel's stored state in the checkbox does not call SetEqualizer.
        SetEqualizer(SelectedChannel, chkEQEnable.Checked)
    End Sub
#End Region

End Class
