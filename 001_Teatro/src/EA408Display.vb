''' <summary>
''' Turns key messages into playback actions and screen navigation, and draws every screen of an
''' eight-channel text display by passing ESC-prefixed positioning and attribute commands plus text
''' to FillComQueue. GCK972_KeyMessages handles key presses and GCK972_PlayWhileHold handles the
''' matching releases. Each screen routine records itself in EA408ActiveScreen, and the key handlers
''' and EA408Button_Enter branch on that value. The main view is built by calling EA408MainScreen,
''' then EA408DrawPresetList, then EA408DrawAllSoundnames; the name, time and preset drawers do
''' nothing while EA408ActiveScreen is above 1. Cursors are moved by blanking the position kept in
''' the matching Old field before the new one is drawn.
''' </summary>
Module EA408Display
    ''' <summary>
    ''' Screen ids set in this module: 1 main, 2 sound options, 3 function menu, 7 sound list, 8
    ''' playlist files, 10 old-playlist warning. The up, down, page and options keys and
    ''' EA408Button_Enter all branch on it, so a new screen needs an id and a branch in each of
    ''' them.
    ''' </summary>
    Public EA408ActiveScreen As Integer 'main screen shows all channels and a soundlist
    ''' <summary>
    ''' Row (1 to 8) of the options cursor; it is the channel whose flags and groups page up and
    ''' page down change on screen 2, and it wraps 8 to 1 and 1 to 8.
    ''' </summary>
    Public EA408OptionsChannel As Int16 ' the channel wo changes its options
    ''' <summary>
    ''' The order follows the label columns of EA408SoundOptionsScreen (1 RST, 2 LOP, 3 PSE, 4 PWH,
    ''' 5 JTN, 6 AUTO, 7 PG, 8 SG), and it picks the Select Case branch in EA408SoundOptionChange.
    ''' </summary>
    Public EA408OptionsParameter As Integer 'Selected option (1 to 8)
    ''' <summary>
    ''' Last row and column where EA408DrawOptionsCursor put its marker; the next call blanks that
    ''' cell first, so these two must match what is on the display.
    ''' </summary>
    Public EA408OptionsRowCursorOld As Integer
    Public EA408OptionsColCursorOld As Integer
    ''' <summary>
    ''' Channel whose sound list is shown on screen 7; the up and down handlers keep it in 1 to 8 by
    ''' wrapping.
    ''' </summary>
    Public EA408SoundChannel As Int16 'channel wo changes his sound
    ''' <summary>
    ''' Channel whose tab marker EA408DrawSoundListFrame turns back into a plain frame character on
    ''' the next move.
    ''' </summary>
    Public EA408SoundChannelOld As Integer
    ''' <summary>
    ''' False makes EA408DrawSoundListFrame draw the whole frame again; EA408DrawAllSoundnames
    ''' clears it because the main view has overwritten the frame.
    ''' </summary>
    Public EA408SoundListIsVisible As Boolean
    ''' <summary>
    ''' Ranges from 0 to 8, where 0 means no channel has the cursor: EA408DrawChannelCursor draws
    ''' nothing for it and the key handler skips SelectChannel.
    ''' </summary>
    Public EA408ChannelCursor As Int16 ' the channel cursor
    ''' <summary>
    ''' Row where the channel cursor was last drawn; it is updated only when the cursor is above 0.
    ''' </summary>
    Public EA408ChannelCursorOld As Int16
    ''' <summary>
    ''' Ranges from 1 to 4; EA408DrawMenuCursor maps it to rows 3 to 6, and EA408Menu1Function
    ''' receives it as the chosen item.
    ''' </summary>
    Public EA408MenuParameter As Integer 'Selected menu function
    Public EA408MenuRowCursorOld As Integer
    ''' <summary>
    ''' Bare file names from EA408_FillFileList; element 0 holds an empty string when the folder had
    ''' no match, which EA408LoadPlaylist treats as nothing to load.
    ''' </summary>
    Public EA408FileList() As String
    ''' <summary>
    ''' Position of the highlighted file; EA408_FillFileList also uses it as a loop counter and sets
    ''' it back to 0 afterwards.
    ''' </summary>
    Public EA408FileListIndex As Integer = 0
    ''' <summary>
    ''' Requested file position handed to EA408DrawFileList, which copies it into EA408FileListIndex
    ''' when it lies inside the list and falls back to 0 otherwise.
    ''' </summary>
    Public EA408LoadPlaylistIndex As Integer = 0
    ''' <summary>
    ''' Set by EA408SoundOptionsScreen while it builds its page, so that both key handlers drop
    ''' every message until the page is finished.
    ''' </summary>
    Public EA408NoKeysAllowed As Boolean = False

    ''' <summary>
    ''' Each message is one key event. The action depends on the key and, for navigation keys, on
    ''' EA408ActiveScreen. The screen checks inside one key are separate Ifs rather than ElseIf, so
    ''' any new block that sets EA408ActiveScreen to a value tested further down would also run that
    ''' later block.
    ''' </summary>
    Public Sub GCK972_KeyMessages(ByVal msg As Integer)
        ' Key events that arrive while the flag is set are dropped, not queued.
        If EA408NoKeysAllowed Then Exit Sub
        Select Case msg
            ' Play and stop keys come in pairs, one pair per channel; the channel numbers 1 to 8
            ' are passed straight to the playback handlers whatever screen is shown.
            Case 65  'play button 1
                PlayButtonPressed(1)
            Case 97  'stop button (akkord) 1
                StopButtonPressed(1)

            Case 66  'play2
                PlayButtonPressed(2)
            Case 98  'stop2
                StopButtonPressed(2)

            Case 67  'play3
                PlayButtonPressed(3)
            Case 99  'stop3
                StopButtonPressed(3)

            Case 68  'play4
                PlayButtonPressed(4)
            Case 100  'stop4
                StopButtonPressed(4)

            Case 69  'play5
                PlayButtonPressed(5)
            Case 101  'stop5
                StopButtonPressed(5)

            Case 70  'play6
                PlayButtonPressed(6)
            Case 102  'stop6
                StopButtonPressed(6)

            Case 71  'play7
                PlayButtonPressed(7)
            Case 103  'stop7
                StopButtonPressed(7)

            Case 72  'play8
                PlayButtonPressed(8)
            Case 104  'stop8
                StopButtonPressed(8)


            Case 116  'stop all
                PanicStop(1, 8)
            Case 107  'Spool
                ' Spool keys act on SelectedChannel, not on a display cursor; GCK972_PlayWhileHold
                ' calls SpoolStop when the same codes arrive there.
                SpoolRewind(SelectedChannel)
            Case 108  'Spool
                SpoolForward(SelectedChannel)
            Case 106  'Pause
                PauseSound_Chain(SelectedChannel)
            Case 114  'Rest
                ' Resumes only a paused channel, so this key has no effect on one that is stopped
                ' or already playing.
                If ADJS_ChannelIsPaused(SelectedChannel) Then
                    PlaySound_Chain(SelectedChannel)
                End If
            Case 115
                ' Moves playback of the selected channel back to the cue-in point stored for it in
                ' Preset_TempBuffer.
                ADJS_SetPlaybackPositionMSec(SelectedChannel, Preset_TempBuffer.CueInPoint(SelectedChannel))
            Case 105  'preset minus
                Previous_Preset()
            Case 113  'preset plus
                Next_Preset()
            Case 117 'enter
                EA408Button_Enter()
            Case 109  'Menu
                ' Works as a toggle. From the function menu it returns to the main view. From any
                ' other screen it opens the menu with the cursor on the item chosen last time,
                ' because EA408MenuParameter is kept between visits.
                Select Case EA408ActiveScreen
                    Case 3, 9  'Display preset and sound list, else show function menu 1
                        ' False lets EA408MainScreen reset the queue before the redraw; the call
                        ' also sets EA408ActiveScreen to 1, which the two draw calls after it
                        ' need.
                        EA408MainScreen(False)
                        EA408DrawPresetList()
                        EA408DrawAllSoundnames()
                    Case Else
                        EA408DrawFunctionMenu1()
                        EA408DrawMenuCursor(EA408MenuParameter)
                End Select

            Case 112  'Options
                ' Codes 112 and 111 both open the options page from the main screen. On the
                ' options page 112 moves to the next option and 111 to the previous one; all other
                ' screens ignore both keys.
                If EA408ActiveScreen = 1 Then
                    EA408SoundOptionsScreen()
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                ElseIf EA408ActiveScreen = 2 Then
                    ' Each press moves the cursor one option along the same channel row.
                    EA408OptionsParameter += 1
                    ' Wraps after the eighth option, so 8 + 1 = 9 becomes 1, keeping the value
                    ' valid for the column table in EA408DrawOptionsCursor.
                    If EA408OptionsParameter = 9 Then EA408OptionsParameter = 1
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                End If

            Case 111  'Options
                If EA408ActiveScreen = 1 Then
                    EA408SoundOptionsScreen()
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                ElseIf EA408ActiveScreen = 2 Then
                    EA408OptionsParameter -= 1
                    ' Wraps below the first option: 1 - 1 = 0 becomes 8.
                    If EA408OptionsParameter = 0 Then EA408OptionsParameter = 8
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                End If

            Case 120  'up
                ' Screens 1 and 7 share this branch. Quick sound select decides whether the key
                ' moves the channel cursor on the main view or switches the open sound list to
                ' another channel.
                If EA408ActiveScreen = 1 Or EA408ActiveScreen = 7 Then  'soundlist selected?
                    ' In quick mode an open sound list is closed first by redrawing the main view,
                    ' which also sets EA408ActiveScreen back to 1 before the cursor moves.
                    If Preferences.chkEA408QuickSoundSelect.Checked = True And EA408ActiveScreen = 7 Then
                        EA408MainScreen(False)
                        EA408DrawPresetList()
                        EA408DrawAllSoundnames()
                    End If

                    If Preferences.chkEA408QuickSoundSelect.Checked = True Then
                        EA408ChannelCursor += 1                     'increase channel index
                        ' The cursor cycles from 0 to 8, with 0 as a position without a cursor:
                        ' from 8, one press gives 9, which becomes 0.
                        If EA408ChannelCursor = 9 Then EA408ChannelCursor = 0  'set index to 0 if already higher than 8
                        EA408DrawChannelCursor()                 'change the position of the channel cursor
                        ' Cursor 0 selects no channel, so the previous selection stays in place.
                        If EA408ChannelCursor > 0 Then
                            SelectChannel(EA408ChannelCursor)   'select the channel
                        End If
                    Else
                        'if soundlist is visible
                        If EA408ActiveScreen = 1 Then EA408SoundChannel -= 1
                        EA408ActiveScreen = 7

                        ' On the main screen the preceding statement stepped the channel back by
                        ' one, so this increment reopens the list on the same channel:
                        ' SoundChannel 3 goes to 2 and back to 3. On screen 7 the channel really
                        ' advances, for example from 3 to 4.
                        EA408SoundChannel += 1                      'increase channel index
                        ' Wraps 8 to 1; unlike the quick cursor, the sound list channel never
                        ' takes 0.
                        If EA408SoundChannel = 9 Then EA408SoundChannel = 1   'set index to 1 if already higher than 8
                        ' The frame is drawn before the list. EA408SoundChannelOld must still hold
                        ' the previous channel during the frame call so its tab can be cleared,
                        ' which is why it is updated only afterwards.
                        EA408DrawSoundListFrame()
                        EA408DrawSoundList(EA408SoundChannel)
                        EA408SoundChannelOld = EA408SoundChannel
                        SelectChannel(EA408SoundChannel)            'select the channel
                    End If
                End If
                ' The blocks below run only when EA408ActiveScreen already had that value on
                ' entry, since the branch above never sets 2, 3 or 8.
                If EA408ActiveScreen = 2 Then     'option screen
                    ' On the options page, up and down move between channel rows 1 to 8 with
                    ' wrapping, while the option column stays the same.
                    EA408OptionsChannel += 1                    'increase channel index
                    If EA408OptionsChannel = 9 Then EA408OptionsChannel = 1 'set index to 1 if already higher than 8
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                End If
                ' The menu cursor cycles from 1 to 4, the four item rows drawn by
                ' EA408DrawFunctionMenu1.
                If EA408ActiveScreen = 3 Then     'function menu screen
                    EA408MenuParameter += 1
                    If EA408MenuParameter = 5 Then EA408MenuParameter = 1
                    EA408DrawMenuCursor(EA408MenuParameter)
                End If
                If EA408ActiveScreen = 8 Then     'fileto load screen
                    ' The index is clamped at the last file rather than wrapping; after
                    ' EA408_FillFileList found nothing, Count is 1 and the index stays 0.
                    If EA408FileListIndex < (EA408FileList.Count - 1) Then EA408FileListIndex += 1 'increase file index
                    ' EA408DrawFileList reads EA408LoadPlaylistIndex, not EA408FileListIndex, so
                    ' both must be set before drawing.
                    EA408LoadPlaylistIndex = EA408FileListIndex
                    EA408DrawFileList()
                End If

            Case 119  'down
                If EA408ActiveScreen = 1 Or EA408ActiveScreen = 7 Then  'soundlist selected?
                    ' Same close-then-move step as for the up key.
                    If Preferences.chkEA408QuickSoundSelect.Checked = True And EA408ActiveScreen = 7 Then
                        EA408MainScreen(False)
                        EA408DrawPresetList()
                        EA408DrawAllSoundnames()
                    End If

                    If Preferences.chkEA408QuickSoundSelect.Checked = True Then
                        EA408ChannelCursor -= 1                     'decrease channel index

                        ' Cycles the other way: from 0 one press gives -1, which becomes 8.
                        If EA408ChannelCursor = -1 Then EA408ChannelCursor = 8  'set index to max if smaller than zero
                        EA408DrawChannelCursor()                    'change the position of the channel cursor
                        If EA408ChannelCursor > 0 Then
                            SelectChannel(EA408ChannelCursor)       'select the channel
                        End If
                    Else
                        'if soundlist is visible
                        If EA408ActiveScreen = 1 Then EA408SoundChannel += 1
                        EA408ActiveScreen = 7

                        ' Mirrors the up case: on the main screen the earlier increment cancels
                        ' this decrement, so the list first opens on the current channel.
                        EA408SoundChannel -= 1                      'decrease channel index
                        ' The test is <= 0, so any value below 1, including a starting 0, wraps to
                        ' 8.
                        If EA408SoundChannel <= 0 Then EA408SoundChannel = 8   'set index to 8 if smaller than 1
                        EA408DrawSoundListFrame()
                        EA408DrawSoundList(EA408SoundChannel)
                        EA408SoundChannelOld = EA408SoundChannel
                        SelectChannel(EA408SoundChannel)            'select the channel
                    End If

                End If

                If EA408ActiveScreen = 2 Then     'option screen
                    EA408OptionsChannel -= 1                        'decrease channel index
                    If EA408OptionsChannel = 0 Then EA408OptionsChannel = 8 'set index to max. if smaller than one
                    EA408DrawOptionsCursor(EA408OptionsChannel, EA408OptionsParameter)
                End If

                If EA408ActiveScreen = 3 Then     'function menu screen
                    EA408MenuParameter -= 1
                    ' Wraps 1 down to 4.
                    If EA408MenuParameter = 0 Then EA408MenuParameter = 4
                    EA408DrawMenuCursor(EA408MenuParameter)
                End If
                If EA408ActiveScreen = 8 Then     'fileto load screen
                    ' Stops at the first file instead of wrapping.
                    If EA408FileListIndex > 0 Then EA408FileListIndex -= 1 'decrease file index
                    EA408LoadPlaylistIndex = EA408FileListIndex
                    EA408DrawFileList()
                End If

            Case 110  'page up
                ' On the main screen the page keys step the sound chain of the channel under the
                ' cursor; with cursor 0 nothing happens.
                If EA408ActiveScreen = 1 And EA408ChannelCursor > 0 Then  'soundlist?
                    Audio.JumpToNext_Chain(EA408ChannelCursor)
                    SetVisibleEntry()
                End If
                ' With the sound list open, the list is redrawn after the jump, because
                ' EA408DrawSoundList centres on the channel's PathlistIndex.
                If EA408ActiveScreen = 7 Then  'soundlist selected?
                    Audio.JumpToNext_Chain(EA408SoundChannel)
                    SetVisibleEntry()
                    EA408DrawSoundList(EA408SoundChannel)
                End If
                ' On the options page, page up switches on the option under the cursor or raises a
                ' group number; then only that row's labels are redrawn.
                If EA408ActiveScreen = 2 Then    'options screen
                    EA408SoundOptionChange(EA408OptionsParameter, EA408OptionsChannel, True)

                    EA408SingleSoundOptionChange(EA408OptionsParameter, EA408OptionsChannel)

                End If
                If EA408ActiveScreen = 8 Then     'fileto load screen
                    ' Moves six entries, the number of rows in the file window, and clamps at the
                    ' last file. With 10 files and index 5, 5 + 6 = 11 is not below 9, so the
                    ' index becomes 9.
                    If (EA408FileListIndex + 6) < (EA408FileList.Count - 1) Then
                        EA408FileListIndex += 6 'increase file index
                    Else
                        EA408FileListIndex = EA408FileList.Count - 1
                    End If
                    EA408LoadPlaylistIndex = EA408FileListIndex
                    EA408DrawFileList()
                End If

            Case 118  'page down
                If EA408ActiveScreen = 1 And EA408ChannelCursor > 0 Then  'soundlist?
                    Audio.JumpToPrevious_Chain(EA408ChannelCursor)
                    SetVisibleEntry()
                End If
                If EA408ActiveScreen = 7 Then  'soundlist selected?
                    Audio.JumpToPrevious_Chain(EA408SoundChannel)
                    SetVisibleEntry()
                    EA408DrawSoundList(EA408SoundChannel)
                End If
                If EA408ActiveScreen = 2 Then    'options screen
                    ' Page down switches the option off or lowers the group number.
                    EA408SoundOptionChange(EA408OptionsParameter, EA408OptionsChannel, False)

                    EA408SingleSoundOptionChange(EA408OptionsParameter, EA408OptionsChannel)

                End If
                If EA408ActiveScreen = 8 Then     'fileto load screen
                    ' Moves back six and ends at 0 for any index of 6 or less: index 4 gives 0,
                    ' index 9 gives 3.
                    If EA408FileListIndex > 6 Then
                        EA408FileListIndex -= 6 'decrease file index
                    Else
                        EA408FileListIndex = 0
                    End If
                    EA408LoadPlaylistIndex = EA408FileListIndex
                    EA408DrawFileList()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Takes the same key codes as GCK972_KeyMessages. Each play code calls PlayButtonReleased for
    ''' its channel, and either spool code calls SpoolStop, so a spool runs from the press handled
    ''' above until this call.
    ''' </summary>
    Public Sub GCK972_PlayWhileHold(ByVal msg As Integer)
        ' Blocked by the same flag as the press handler, so a release that arrives while the
        ' options page is being built is lost.
        If EA408NoKeysAllowed Then Exit Sub
        Select Case msg
            'reset play
            Case 65
                PlayButtonReleased(1)
            Case 66
                PlayButtonReleased(2)
            Case 67
                PlayButtonReleased(3)
            Case 68
                PlayButtonReleased(4)
            Case 69
                PlayButtonReleased(5)
            Case 70
                PlayButtonReleased(6)
            Case 71
                PlayButtonReleased(7)
            Case 72
                PlayButtonReleased(8)
                'Spool
            Case 107
                SpoolStop()
            Case 108
                SpoolStop()
        End Select
    End Sub
    ''' <summary>
    ''' Queues the set-up commands and a clear. It does not set EA408ActiveScreen, so a main-view
    ''' redraw has to follow; EA408Button_Enter uses EA408MainScreen(True) for that.
    ''' </summary>
    Public Sub EA408InitDisplay()
        FillComQueue(ESC & "C0")
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "M1")
        FillComQueue(ESC & "N")
    End Sub
    'start screen
    Public Sub EA408StartScreen()  'DD2 start screen
        ' Each ESC O command takes column, then row, as in every draw routine here, so the banner
        ' fills columns 1 to 40 of rows 1 to 8.
        FillComQueue(ESC & "O1,1")
        FillComQueue("ÉÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍ»")
        FillComQueue(ESC & "O1,2")
        FillComQueue("º                                      º")
        FillComQueue(ESC & "O1,3")
        FillComQueue("º                                      º")
        FillComQueue(ESC & "O1,4")
        FillComQueue("º          TEATRO REMOTE TR-2          º")
        FillComQueue(ESC & "O1,5")
        FillComQueue("º                                      º")
        FillComQueue(ESC & "O1,6")
        FillComQueue("º                                      º")
        FillComQueue(ESC & "O1,7")
        FillComQueue("º                                      º")
        FillComQueue(ESC & "O1,8")
        FillComQueue("ÈÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍÍ¼")
    End Sub
    'Hauptseite
    Public Sub EA408MainScreen(ByVal noReset As Boolean)
        ' True skips ResetComQueue, which EA408Button_Enter relies on right after EA408InitDisplay
        ' has queued its commands; False calls it before the clear.
        If noReset = False Then ResetComQueue()
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "N")
        ' The right-hand frame, columns 27 to 40, is drawn only in the preset-list layout. The
        ' other layout leaves the full width to channel names, and EA408DrawSoundName and
        ' EA408DrawSoundTime size their fields to match.
        If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked Then
            FillComQueue(ESC & "O27,1")
            FillComQueue("Ú Preset List ¿")
            FillComQueue(ESC & "O27,2")
            FillComQueue("³")
            FillComQueue(ESC & "O40,2")
            FillComQueue("³")
            FillComQueue(ESC & "O27,3")
            FillComQueue("³")
            FillComQueue(ESC & "O40,3")
            FillComQueue("³")
            FillComQueue(ESC & "O27,4")
            FillComQueue("³")
            FillComQueue(ESC & "O40,4")
            FillComQueue("³")
            FillComQueue(ESC & "O27,5")
            FillComQueue("³")
            FillComQueue(ESC & "O40,5")
            FillComQueue("³")
            FillComQueue(ESC & "O27,6")
            FillComQueue("³")
            FillComQueue(ESC & "O40,6")
            FillComQueue("³")
            FillComQueue(ESC & "O27,7")
            FillComQueue("³")
            FillComQueue(ESC & "O40,7")
            FillComQueue("³")
            FillComQueue(ESC & "O27,8")
            FillComQueue("ÀÄÄÄÄÄÄÄÄÄÄÄÄÙ")
        End If
        ' Set last; the draw routines that normally follow depend on it being 1.
        EA408ActiveScreen = 1
    End Sub
    'Convert special characters for the display
    Public Function EA408ConvertCharacters(ByVal oldName As String) As String
        ' The output keeps the input length because each character maps to exactly one character,
        ' so callers can pad or truncate before converting without breaking their column layout.
        Dim newname As String = ""
        Dim oldnameLength As Integer
        Dim character As String
        Dim characterOut As String
        Dim i As Integer
        oldnameLength = Len(oldName)
        For i = 1 To oldnameLength
            character = Mid(oldName, i, 1)
            ' Accented letters are replaced by the single code shown beside each case, so "Grüße"
            ' becomes G, r, Chr(129), Chr(225), e; characters without a case are copied unchanged.
            ' The match is case-sensitive, which is why upper and lower forms have separate cases.
            Select Case character
                Case "Ä"
                    characterOut = Chr(142)  'Ä
                Case "Ö"
                    characterOut = Chr(153)  'Ö
                Case "Ü"
                    characterOut = Chr(154)  'Ü
                Case "ä"
                    characterOut = Chr(132)  'ä
                Case "ö"
                    characterOut = Chr(148)  'ö
                Case "ü"
                    characterOut = Chr(129)  'ü
                Case "ß"
                    characterOut = Chr(225)  'ß
                Case "é"
                    characterOut = Chr(130)  'é
                Case "â"
                    characterOut = Chr(131)  'â
                Case "à"
                    characterOut = Chr(133)  'à
                Case "ç"
                    characterOut = Chr(135)  'ç
                Case "ê"
                    characterOut = Chr(136)  'ê
                Case "è"
                    characterOut = Chr(138)  'è
                Case "ô"
                    characterOut = Chr(147)  'ô
                Case "ò"
                    characterOut = Chr(149)  'ò
                Case "û"
                    characterOut = Chr(150)  'û
                Case "ù"
                    characterOut = Chr(151)  'ù
                Case "á"
                    characterOut = Chr(160)  'á
                Case "ó"
                    characterOut = Chr(162)  'ó
                Case "ú"
                    characterOut = Chr(163)  'ú
                Case Else
                    characterOut = Mid(oldName, i, 1)
            End Select
            newname = newname + characterOut
        Next i
        Return newname
    End Function
    'presetListe einblenden
    Public Sub EA408DrawPresetList()
        ' Any runtime error, such as reading Items with a SelectedIndex of -1 when no preset is
        ' selected, jumps to ErrorHandler, which reports it; whatever was queued before that point
        ' stays queued.
        On Error GoTo ErrorHandler
        ' Nothing is drawn over another screen or in the layout without a preset list.
        If EA408ActiveScreen > 1 Then Exit Sub
        If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked = False Then Exit Sub
        Dim currentIndex As Integer
        Dim listCount As Integer
        ' Slots 1 to 6 map to display rows 2 to 7 and slot 0 is unused. Slots without a
        ' neighbouring preset stay Nothing, which Len treats as 0, so they come out blank.
        Dim ArrayPresetList(6) As String
        ArrayPresetList(6) = ""
        Dim ArrayPresetListEntries(6) As String
        ArrayPresetListEntries(6) = ""
        Dim i As Integer
        ' Reads straight from MainForm.lstPresets, so the window follows the list box selection.
        currentIndex = MainForm.lstPresets.SelectedIndex
        listCount = MainForm.lstPresets.Items.Count
        ' The selected preset always sits in slot 3 (row 4), with up to two presets above and
        ' three below. At index 0 of 10 presets, slots 1 and 2 stay blank and slots 4 to 6 hold
        ' presets 1 to 3.
        If currentIndex - 2 >= 0 Then ArrayPresetListEntries(1) = Trim(MainForm.lstPresets.Items(currentIndex - 2).ToString)
        If currentIndex - 1 >= 0 Then ArrayPresetListEntries(2) = Trim(MainForm.lstPresets.Items(currentIndex - 1).ToString)
        ArrayPresetListEntries(3) = Trim(MainForm.lstPresets.Items(currentIndex).ToString)
        If currentIndex + 1 < listCount Then ArrayPresetListEntries(4) = Trim(MainForm.lstPresets.Items(currentIndex + 1).ToString)
        If currentIndex + 2 < listCount Then ArrayPresetListEntries(5) = Trim(MainForm.lstPresets.Items(currentIndex + 2).ToString)
        If currentIndex + 3 < listCount Then ArrayPresetListEntries(6) = Trim(MainForm.lstPresets.Items(currentIndex + 3).ToString)
        ' Entries of up to 12 characters are padded to 12, so each row fully overwrites the old
        ' text between the frame borders at columns 27 and 40.
        If Len(ArrayPresetListEntries(1)) <= 12 Then ArrayPresetList(1) = LSet(ArrayPresetListEntries(1), 12)
        If Len(ArrayPresetListEntries(2)) <= 12 Then ArrayPresetList(2) = LSet(ArrayPresetListEntries(2), 12)
        If Len(ArrayPresetListEntries(3)) <= 12 Then ArrayPresetList(3) = LSet(ArrayPresetListEntries(3), 12)
        If Len(ArrayPresetListEntries(4)) <= 12 Then ArrayPresetList(4) = LSet(ArrayPresetListEntries(4), 12)
        If Len(ArrayPresetListEntries(5)) <= 12 Then ArrayPresetList(5) = LSet(ArrayPresetListEntries(5), 12)
        If Len(ArrayPresetListEntries(6)) <= 12 Then ArrayPresetList(6) = LSet(ArrayPresetListEntries(6), 12)
        ' Longer names are cut to 12 with no continuation mark, so a 17-character name keeps only
        ' its first 12 characters.
        If Len(ArrayPresetListEntries(1)) > 12 Then ArrayPresetList(1) = LSet(Left(ArrayPresetListEntries(1), 12), 12)
        If Len(ArrayPresetListEntries(2)) > 12 Then ArrayPresetList(2) = LSet(Left(ArrayPresetListEntries(2), 12), 12)
        If Len(ArrayPresetListEntries(3)) > 12 Then ArrayPresetList(3) = LSet(Left(ArrayPresetListEntries(3), 12), 12)
        If Len(ArrayPresetListEntries(4)) > 12 Then ArrayPresetList(4) = LSet(Left(ArrayPresetListEntries(4), 12), 12)
        If Len(ArrayPresetListEntries(5)) > 12 Then ArrayPresetList(5) = LSet(Left(ArrayPresetListEntries(5), 12), 12)
        If Len(ArrayPresetListEntries(6)) > 12 Then ArrayPresetList(6) = LSet(Left(ArrayPresetListEntries(6), 12), 12)
        ' Runs after padding; the width stays 12 because the conversion is one-for-one.
        For i = 1 To 6
            ArrayPresetList(i) = EA408ConvertCharacters(ArrayPresetList(i))
        Next i
        FillComQueue(ESC & "O28,2")
        FillComQueue(ArrayPresetList(1))
        FillComQueue(ESC & "O28,3")
        FillComQueue(ArrayPresetList(2))
        FillComQueue(ESC & "I")
        FillComQueue(ESC & "O28,4")
        FillComQueue(ArrayPresetList(3))
        FillComQueue(ESC & "N")
        FillComQueue(ESC & "O28,5")
        FillComQueue(ArrayPresetList(4))
        FillComQueue(ESC & "O28,6")
        FillComQueue(ArrayPresetList(5))
        FillComQueue(ESC & "O28,7")
        FillComQueue(ArrayPresetList(6))
        ' The top-right corner becomes a marker when presets exist above row 2. Row 2 shows index
        ' - 2, so anything above it means index >= 3; otherwise the corner character is written
        ' back.
        If currentIndex > 2 Then
            FillComQueue(ESC & "O40,1")
            FillComQueue(Chr(30))
        Else
            FillComQueue(ESC & "O40,1")
            FillComQueue(Chr(191))
        End If

        ' Rows reach index + 3, so more presets are hidden below when the count exceeds index + 4.
        ' At index 2 with 7 presets the last shown is index 5, index 6 is hidden, and 7 > 6 draws
        ' the marker; with 6 presets nothing is hidden.
        If listCount > currentIndex + 4 Then
            FillComQueue(ESC & "O40,8")
            FillComQueue(Chr(31))
        Else
            FillComQueue(ESC & "O40,8")
            FillComQueue(Chr(217))
        End If

        Exit Sub
' Reached on any runtime error above; it reports under its own tag and returns without rethrowing.
ErrorHandler:
        ReportError("EA4080DrawPresetList")
    End Sub
    ''' <summary>
    ''' Clears the screen and writes msg from column 1 of row 4; length is passed on to FillComQueue
    ''' unchanged, and EA408ActiveScreen is not touched.
    ''' </summary>
    Public Sub EA408MessageScreen(ByVal msg As String, ByVal length As Integer)
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "O1,4" & msg, length) 'add message in 4th line
    End Sub
    'soundname einblenden
    Public Sub EA408DrawSoundName(ByVal sname As String, ByVal channel As Int16, ByVal flash As Boolean)
        Dim nameField As String = ""
        Dim displayLength As Integer = 0
        ' Returns without output unless the main view is active, and for any channel above 8.
        If EA408ActiveScreen > 1 Then Exit Sub
        If channel > 8 Then Exit Sub
        ' Conversion happens before the group prefix is added, so the prefix itself is never
        ' converted.
        Dim nameOut As String = EA408ConvertCharacters(sname)
        ' Names containing > get no group prefix. Otherwise PlayGroup 3 with StopGroup - gives P3,
        ' the separator and the name, and PlayGroup 3 with StopGroup 5 gives P3/S5, the separator
        ' and the name; a - value means no group.
        If nameOut.Contains(">") = False Then
            If Preset_TempBuffer.PlayGroup(channel) <> "-" And Preset_TempBuffer.StopGroup(channel) <> "-" Then
                nameOut = "P" & Preset_TempBuffer.PlayGroup(channel) & "/S" & Preset_TempBuffer.StopGroup(channel) & Chr(58) & nameOut
            ElseIf Preset_TempBuffer.PlayGroup(channel) <> "-" Then
                nameOut = "P" & Preset_TempBuffer.PlayGroup(channel) & Chr(58) & nameOut
            ElseIf Preset_TempBuffer.StopGroup(channel) <> "-" Then
                nameOut = "S" & Preset_TempBuffer.StopGroup(channel) & Chr(58) & nameOut
            End If
        End If

        ' The name field width depends on the layout: 18 leaves room for the time at column 22 and
        ' the preset frame from column 27, while 32 reaches up to the time at column 36.
        If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked = True Then   'preset List displayed
            displayLength = 18
        Else
            displayLength = 32
        End If
        ' Every branch yields displayLength + 1 characters: shorter names are padded, and longer
        ' ones are cut to displayLength and end in ~. With the preset list, 1 digit + 1 separator
        ' + 19 fills columns 1 to 21, just before the time at 22; without it, the row fills
        ' columns 1 to 35, before the time at 36.
        Select Case Len(nameOut)
            Case 0
                nameField = Space(displayLength + 1)
            Case Is < displayLength
                nameField = Space(displayLength + 1)
                nameField = LSet(nameOut, displayLength + 1)
            Case displayLength
                nameField = LSet(nameOut, displayLength + 1)
            Case Is > displayLength
                nameField = Left(nameOut, displayLength) & "~"
        End Select
        ' Column 1 of the channel's own row, so channel n is always drawn on row n.
        FillComQueue(ESC & "O1," & channel)
        ' flash wraps the row in ESC B and ESC N; EA408DrawAllSoundnames passes True for playing
        ' channels.
        If flash Then FillComQueue(ESC & "B")
        ' The channel under EA408ChannelCursor gets the cursor character instead of the separator
        ' in column 2, the same cell that EA408DrawChannelCursor rewrites.
        If EA408ChannelCursor = channel Then  'show cursor
            FillComQueue(Trim(Str(channel)) & Chr(16) & nameField) 'add soundname
        Else
            FillComQueue(Trim(Str(channel)) & ":" & nameField) 'add soundname
        End If
        If flash Then FillComQueue(ESC & "N")
    End Sub
    Public Sub EA408DrawSoundTime(ByVal time As String, ByVal channel As Int16)
        If channel > 8 Then Exit Sub
        If EA408ActiveScreen > 1 Then Exit Sub
        ' An empty string leaves the previous time on the display.
        If time = "" Then Exit Sub
        ' Only the last five characters are kept, so 1:02:33 becomes 02:33 and fits the five
        ' columns before the preset frame or the right edge.
        If Len(time) > 5 Then time = Right(time, 5)
        If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked = True Then   'preset list displayed?
            FillComQueue(ESC & "O22," & channel) 'add time
        Else
            FillComQueue(ESC & "O36," & channel) 'add time
        End If
        FillComQueue(time)
    End Sub
    'alle namen einblenden
    Public Sub EA408DrawAllSoundnames()
        ' Each of the eight channels gets a name and a time. Both drawers return early unless
        ' EA408ActiveScreen is 1, so callers show the main screen before this.
        Dim soundname As String
        Dim i As Int16
        For i = 1 To 8
            ' Caption channels show their path list entry at the current PathlistIndex as text.
            ' Other channels show the file name taken from LoadedSoundFile, and unloaded channels
            ' show a not-found message in English or German.
            If Preset_TempBuffer.IsCaption(i) Then    'Caption?
                soundname = Preset_TempBuffer.ChannelFileList_FilePath(i, Preset_TempBuffer.PathlistIndex(i))
            Else
                If ADJS_SoundIsLoaded(i) = True Then
                    soundname = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(i), False)
                Else
                    If UILanguage = "english" Then
                        soundname = "***File not found***"
                    Else
                        soundname = "***Datei nicht gefunden***"
                    End If
                End If
            End If
            ' Playing channels are drawn flashing.
            If ADJS_ChannelIsPlaying(i) = True Then                    'playing?
                EA408DrawSoundName(soundname, i, True)     'draw name
            Else                                                                 'not playing?
                EA408DrawSoundName(soundname, i, False)    'draw name
            End If
            ' Unloaded channels show 00:00, so no old time stays on the row.
            If ADJS_SoundIsLoaded(i) = True Then                       'Sound loaded?
                EA408DrawSoundTime(ADJS_GetSoundLengthStringShort(i), i) 'draw time
            Else
                EA408DrawSoundTime("00:00", i)                          'draw time
            End If
        Next i
        ' Setting screen 1 and clearing EA408SoundListIsVisible here makes the next non-quick up
        ' or down draw the full sound list frame again.
        EA408ActiveScreen = 1
        EA408SoundListIsVisible = False
    End Sub

    Public Sub EA408DrawFunctionMenu1()
        ' Starts from a reset queue and sets screen 3 before drawing, so the key handlers switch
        ' to menu navigation.
        ResetComQueue()
        EA408ActiveScreen = 3
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "N")
        FillComQueue(ESC & "O13,1")
        FillComQueue("Function Menu 1")
        ' Items sit on rows 3 to 6 in the order of EA408MenuParameter 1 to 4. Each row starts with
        ' the border and two blanks, so the cursor at column 3 lands in the gap.
        FillComQueue(ESC & "O1,2")
        FillComQueue("ÚÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄ¿")
        FillComQueue(ESC & "O1,3")
        FillComQueue("³  Keep Preset and Save Playlist")
        FillComQueue(ESC & "O40,3")
        FillComQueue("³")
        FillComQueue(ESC & "O1,4")
        FillComQueue("³  Keep Preset")
        FillComQueue(ESC & "O40,4")
        FillComQueue("³")
        FillComQueue(ESC & "O1,5")
        FillComQueue("³  Save Playlist")
        FillComQueue(ESC & "O40,5")
        FillComQueue("³")
        FillComQueue(ESC & "O1,6")
        FillComQueue("³  Load Playlist")
        FillComQueue(ESC & "O40,6")
        FillComQueue("³")
        FillComQueue(ESC & "O1,7")
        FillComQueue("ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ")
        FillComQueue(ESC & "O1,8")
        FillComQueue("(Select=up/down|Enter=execute|Menu=exit)")
    End Sub
    Public Sub EA408DrawMenuCursor(ByVal opt As Integer)
        ' Choose maps options 1 to 4 to rows 3 to 6, so option 2 gives row 4.
        Dim row As Integer = Choose(opt, 3, 4, 5, 6)
        ' First blanks column 3 of the old row with the attribute reset, then draws the flashing
        ' cursor on the new row.
        FillComQueue(ESC & "O3," & Trim(Str(EA408MenuRowCursorOld)))
        FillComQueue(ESC & "N")
        FillComQueue(" ")
        FillComQueue(ESC & "O3," & Trim(Str(row)))
        FillComQueue(ESC & "B")
        FillComQueue(Chr(16))
        ' Stored last so that the next call erases this row.
        EA408MenuRowCursorOld = row
    End Sub

    ''' <summary>
    ''' Draws the empty file frame over the whole 40 by 8 grid and sets screen 8; EA408DrawFileList
    ''' fills in the entries separately, inside columns 2 to 39.
    ''' </summary>
    Public Sub EA408FileScreen()
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "N")
        FillComQueue(ESC & "O1,1")
        FillComQueue("Ú Files ÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄ¿")
        FillComQueue(ESC & "O1,2")
        FillComQueue("³")
        FillComQueue(ESC & "O40,2")
        FillComQueue("³")
        FillComQueue(ESC & "O1,3")
        FillComQueue("³")
        FillComQueue(ESC & "O40,3")
        FillComQueue("³")
        FillComQueue(ESC & "O1,4")
        FillComQueue("³")
        FillComQueue(ESC & "O40,4")
        FillComQueue("³")
        FillComQueue(ESC & "O1,5")
        FillComQueue("³")
        FillComQueue(ESC & "O40,5")
        FillComQueue("³")
        FillComQueue(ESC & "O1,6")
        FillComQueue("³")
        FillComQueue(ESC & "O40,6")
        FillComQueue("³")
        FillComQueue(ESC & "O1,7")
        FillComQueue("³")
        FillComQueue(ESC & "O40,7")
        FillComQueue("³")
        FillComQueue(ESC & "O1,8")
        FillComQueue("ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ")
        EA408ActiveScreen = 8
    End Sub

    ''' <summary>
    ''' After a trailing separator is ensured, each result loses fPath.Length leading characters,
    ''' leaving the bare file name when results start with fPath. An empty folder leaves one ""
    ''' entry, so Count is never 0. ReDim Preserve grows the array by one per file, and the first
    ''' file overwrites element 0.
    ''' </summary>
    Public Sub EA408_FillFileList(ByVal fPath As String, ByVal ParamArray fPattern() As String)
        ReDim EA408FileList(0)
        EA408FileList(0) = ""
        EA408FileListIndex = 0
        If fPath.EndsWith("\") = False And fPath.EndsWith("/") = False Then fPath = fPath & "\"
        ' Only the top folder is searched, with every pattern in fPattern, such as "*.tea" from
        ' EA408Menu1Function. An exception from GetFiles, for example for a missing folder, is not
        ' caught in this method.
        For Each apath As String In My.Computer.FileSystem.GetFiles(fPath, FileIO.SearchOption.SearchTopLevelOnly, fPattern)
            ReDim Preserve EA408FileList(EA408FileListIndex)
            EA408FileList(EA408FileListIndex) = apath.Substring(fPath.Length)
            EA408FileListIndex += 1
        Next
        ' The index served as the fill counter, so it is reset to put the highlight on the first
        ' file.
        EA408FileListIndex = 0
    End Sub
    ''' <summary>
    ''' Draws six file names with the current one on row 4, the same window shape as
    ''' EA408DrawPresetList but 38 columns wide. It does not check EA408ActiveScreen, so callers
    ''' draw EA408FileScreen first.
    ''' </summary>
    Public Sub EA408DrawFileList()
        On Error GoTo ErrorHandler
        Dim currentIndex As Integer
        Dim listCount As Integer
        Dim ArrayPresetList(6) As String
        ArrayPresetList(6) = ""
        Dim ArrayPresetListEntries(6) As String
        ArrayPresetListEntries(6) = ""
        Dim i As Integer
        ' An EA408LoadPlaylistIndex past the end, for example one left from a longer list, falls
        ' back to the first file.
        If EA408LoadPlaylistIndex < EA408FileList.Count Then
            EA408FileListIndex = EA408LoadPlaylistIndex
        Else
            EA408FileListIndex = 0
        End If
        ' From here the window logic matches EA408DrawPresetList: slots 1 to 6, with the current
        ' entry in slot 3.
        currentIndex = EA408FileListIndex
        listCount = EA408FileList.Count
        If currentIndex - 2 >= 0 Then ArrayPresetListEntries(1) = EA408FileList(currentIndex - 2)
        If currentIndex - 1 >= 0 Then ArrayPresetListEntries(2) = EA408FileList(currentIndex - 1)
        ArrayPresetListEntries(3) = EA408FileList(currentIndex)
        If currentIndex + 1 < listCount Then ArrayPresetListEntries(4) = EA408FileList(currentIndex + 1)
        If currentIndex + 2 < listCount Then ArrayPresetListEntries(5) = EA408FileList(currentIndex + 2)
        If currentIndex + 3 < listCount Then ArrayPresetListEntries(6) = EA408FileList(currentIndex + 3)

        ' Each row starts as 38 blanks, the width between the borders at columns 1 and 40.
        ArrayPresetList(1) = Space(38)
        ArrayPresetList(2) = Space(38)
        ArrayPresetList(3) = Space(38)
        ArrayPresetList(4) = Space(38)
        ArrayPresetList(5) = Space(38)
        ArrayPresetList(6) = Space(38)
        If Len(ArrayPresetListEntries(1)) <= 38 Then ArrayPresetList(1) = LSet(ArrayPresetListEntries(1), 38)
        If Len(ArrayPresetListEntries(2)) <= 38 Then ArrayPresetList(2) = LSet(ArrayPresetListEntries(2), 38)
        If Len(ArrayPresetListEntries(3)) <= 38 Then ArrayPresetList(3) = LSet(ArrayPresetListEntries(3), 38)
        If Len(ArrayPresetListEntries(4)) <= 38 Then ArrayPresetList(4) = LSet(ArrayPresetListEntries(4), 38)
        If Len(ArrayPresetListEntries(5)) <= 38 Then ArrayPresetList(5) = LSet(ArrayPresetListEntries(5), 38)
        If Len(ArrayPresetListEntries(6)) <= 38 Then ArrayPresetList(6) = LSet(ArrayPresetListEntries(6), 38)

        ' Names over 38 characters are cut to 37 and end in ~, so a 45-character name shows its
        ' first 37 characters plus ~.
        If Len(ArrayPresetListEntries(1)) > 38 Then ArrayPresetList(1) = LSet(ArrayPresetListEntries(1), 37) & "~"
        If Len(ArrayPresetListEntries(2)) > 38 Then ArrayPresetList(2) = LSet(ArrayPresetListEntries(2), 37) & "~"
        If Len(ArrayPresetListEntries(3)) > 38 Then ArrayPresetList(3) = LSet(ArrayPresetListEntries(3), 37) & "~"
        If Len(ArrayPresetListEntries(4)) > 38 Then ArrayPresetList(4) = LSet(ArrayPresetListEntries(4), 37) & "~"
        If Len(ArrayPresetListEntries(5)) > 38 Then ArrayPresetList(5) = LSet(ArrayPresetListEntries(5), 37) & "~"
        If Len(ArrayPresetListEntries(6)) > 38 Then ArrayPresetList(6) = LSet(ArrayPresetListEntries(6), 37) & "~"
        For i = 1 To 6
            ArrayPresetList(i) = EA408ConvertCharacters(ArrayPresetList(i))
        Next i
        ' For an empty array the two middle rows get a message instead.
        If listCount = 0 Then
            ArrayPresetList(3) = "     No playlist      "
            ArrayPresetList(4) = "     files found!     "
        End If
        FillComQueue(ESC & "O2," & CStr(2))
        FillComQueue(ArrayPresetList(1))
        FillComQueue(ESC & "O2," & CStr(3))
        FillComQueue(ArrayPresetList(2))
        FillComQueue(ESC & "I")
        FillComQueue(ESC & "O2," & CStr(4))
        FillComQueue(ArrayPresetList(3))
        FillComQueue(ESC & "N")
        FillComQueue(ESC & "O2," & CStr(5))
        FillComQueue(ArrayPresetList(4))
        FillComQueue(ESC & "O2," & CStr(6))
        FillComQueue(ArrayPresetList(5))
        FillComQueue(ESC & "O2," & CStr(7))
        FillComQueue(ArrayPresetList(6))
        Exit Sub
ErrorHandler:
        ReportError("EA4080DrawFileList")
    End Sub

    ''' <summary>
    ''' Shows a warning page in English or German and sets screen 10, where Enter resets the display
    ''' and returns to the main view.
    ''' </summary>
    Public Sub EA408OldPlaylistError()  'Message that older version playlists cannot be loaded
        EA408ActiveScreen = 10
        If UILanguage = "english" Then
            FillComQueue(Chr(12))
            FillComQueue(ESC & "O1,1           *** Warning! ***")
            FillComQueue(ESC & "O1,3This TEATRO version uses a new file")
            FillComQueue(ESC & "O1,4format for the playlist!")
            FillComQueue(ESC & "O1,5Previous playlist files can not be")
            FillComQueue(ESC & "O1,6loaded with this version!")
            FillComQueue(ESC & "O1,8      (Hit 'Enter' to continue)")
        Else
            FillComQueue(Chr(12))
            FillComQueue(ESC & "O1,1           *** Achtung! ***")
            FillComQueue(ESC & "O1,3Diese TEATRO Version benutzt ein neues")
            FillComQueue(ESC & "O1,4Playlist Dateiformat!")
            ' This text does not pass through EA408ConvertCharacters, so the code for ö is written
            ' directly, the same value that routine uses.
            FillComQueue(ESC & "O1,5Alte Playlists k" & Chr(148) & "nnen nicht mehr")
            FillComQueue(ESC & "O1,6geladen werden!")
            FillComQueue(ESC & "O1,8      (Weiter mit 'Enter' Taste)")
        End If
    End Sub

    ''' <summary>
    ''' Opens the highlighted file from the playlist folder; EA408ActiveScreen is not changed here.
    ''' </summary>
    Public Sub EA408LoadPlaylist()
        ' An empty entry, as EA408_FillFileList leaves for a folder without matches, means there
        ' is nothing to open.
        If EA408FileList(EA408FileListIndex) = "" Then
            Exit Sub
        End If
        ' File names were stored without their folder, so the path from ReturnProperPath is put in
        ' front again.
        Dim fPath As String = ReturnProperPath(PlaylistDirectory)
        Dim fName As String = EA408FileList(EA408FileListIndex)
        Open_Playlist((fPath & fName), True)
    End Sub

    ''' <summary>
    ''' Runs the function-menu item chosen with EA408MenuParameter after clearing the screen.
    ''' </summary>
    Public Sub EA408Menu1Function(ByVal selected_function As Integer)
        FillComQueue(Chr(12)) 'clear screen
        FillComQueue(ESC & "N")
        Select Case selected_function
            Case 1 'keep preset and save playlist
                ' Items 1 to 3 act only when a playlist file is loaded; in every case the main
                ' view is rebuilt afterwards.
                If LoadedPlaylistFile <> "" Then
                    FillComQueue(ESC & "O3,4")
                    FillComQueue("Keeping Preset and Saving Playlist...")
                    SavePlaylist(LoadedPlaylistFile)
                    ' Waits with the status line on the display before EA408MainScreen replaces
                    ' it.
                    Wait(500)
                End If
                EA408MainScreen(False)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 2 'keep preset
                If LoadedPlaylistFile <> "" Then
                    FillComQueue(ESC & "O12,4")
                    FillComQueue("Keeping Preset...")
                    Keep_Preset(SelectedPreset, True)
                    Wait(500)
                End If
                EA408MainScreen(False)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 3 'save playlist
                If LoadedPlaylistFile <> "" Then
                    FillComQueue(ESC & "O12,4")
                    FillComQueue("Saving Playlist...")
                    SavePlaylist(LoadedPlaylistFile)
                    Wait(500)
                End If
                EA408MainScreen(False)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 4 'load playlist
                ' Item 4 fills the list with *.tea files from the playlist folder, then draws the
                ' frame, then the entries. EA408FileScreen sets screen 8, so up, down and Enter
                ' then work on the list.
                EA408_FillFileList(PlaylistDirectory, "*.tea")
                EA408FileScreen()
                EA408DrawFileList()
        End Select
    End Sub

    Public Sub EA408SoundOptionsScreen() 'show sound options
        Dim chan As Int16
        Dim valueString As String
        ' Key messages are ignored from here to the end of the routine, so navigation cannot
        ' change the page while it is half drawn.
        EA408NoKeysAllowed = True
        ResetComQueue()
        FillComQueue(ESC & "N")
        EA408ActiveScreen = 2
        FillComQueue(Chr(12)) 'clear screen
        ' Rows of channels without a loaded sound stay empty, yet the up and down keys still step
        ' through all eight rows.
        If ADJS_SoundIsLoaded(1) Then
            FillComQueue(ESC & "O1,1")
            FillComQueue("1:")
        End If
        If ADJS_SoundIsLoaded(2) Then
            FillComQueue(ESC & "O1,2")
            FillComQueue("2:")
        End If
        If ADJS_SoundIsLoaded(3) Then
            FillComQueue(ESC & "O1,3")
            FillComQueue("3:")
        End If
        If ADJS_SoundIsLoaded(4) Then
            FillComQueue(ESC & "O1,4")
            FillComQueue("4:")
        End If
        If ADJS_SoundIsLoaded(5) Then
            FillComQueue(ESC & "O1,5")
            FillComQueue("5:")
        End If
        If ADJS_SoundIsLoaded(6) Then
            FillComQueue(ESC & "O1,6")
            FillComQueue("6:")
        End If
        If ADJS_SoundIsLoaded(7) Then
            FillComQueue(ESC & "O1,7")
            FillComQueue("7:")
        End If
        If ADJS_SoundIsLoaded(8) Then
            FillComQueue(ESC & "O1,8")
            FillComQueue("8:")
        End If
        Dim LastState As Boolean = False
        For chan = 1 To 8
            If ADJS_SoundIsLoaded(chan) = True Then
                If Preset_TempBuffer.Restart(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O4," & Trim(Str(chan))) 'add Option restart in 4th column
                FillComQueue("RST")
                If Preset_TempBuffer.Looped(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O8," & Trim(Str(chan))) 'add Option Loop in 8th column
                FillComQueue("LOP")
                If Preset_TempBuffer.Pause(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O12," & CStr(chan)) 'add Option Pause in 12th column
                FillComQueue("PSE")
                If Preset_TempBuffer.Hold(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O16," & CStr(chan)) 'add Option Hold in 16th column
                FillComQueue("PWH")
                If Preset_TempBuffer.Jump(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O20," & CStr(chan)) 'add Option Jump in 20th column
                FillComQueue("JTN")
                If Preset_TempBuffer.Auto(chan) = True Then
                    If LastState = False Then FillComQueue(ESC & "I")
                    LastState = True
                Else
                    If LastState = True Then FillComQueue(ESC & "N")
                    LastState = False
                End If
                FillComQueue(ESC & "O24," & CStr(chan)) 'add Option Auto in 24th column
                FillComQueue("AUTO")
                ' The attribute is reset before the group values so they are never highlighted,
                ' and LastState starts again as False for the next row.
                If LastState = True Then FillComQueue(ESC & "N")
                LastState = False
                ' A group of - is shown as --, so an empty group takes two places, as in PG-- next
                ' to PG12.
                valueString = Preset_TempBuffer.PlayGroup(chan)
                If valueString = "-" Then valueString = "--"
                FillComQueue(ESC & "O29," & CStr(chan))
                FillComQueue("PG" & valueString)
                valueString = Preset_TempBuffer.StopGroup(chan)
                If valueString = "-" Then valueString = "--"
                FillComQueue(ESC & "O34," & CStr(chan))
                FillComQueue("SG" & valueString)
            End If
        Next chan
        EA408NoKeysAllowed = False
    End Sub
    ''' <summary>
    ''' Moves the options cursor: it blanks the previous cell, then draws the flashing cursor one
    ''' column left of the chosen label on the channel's row.
    ''' </summary>
    Public Sub EA408DrawOptionsCursor(ByVal channel As Int16, ByVal parameter As Integer)
        ' Channels above 8 have no row and are ignored.
        If channel > 8 Then Exit Sub
        Dim row As Int16 = channel
        ' Columns are one left of each label column (4, 8, 12, 16, 20, 24, 29, 34), so parameter 7
        ' gives column 28, just before PG at 29.
        Dim col As Integer = Choose(parameter, 3, 7, 11, 15, 19, 23, 28, 33)
        FillComQueue(ESC & "O" & Trim(Str(EA408OptionsColCursorOld)) & "," & Trim(Str(EA408OptionsRowCursorOld)))
        FillComQueue(ESC & "N")
        FillComQueue(" ")
        FillComQueue(ESC & "O" & Trim(Str(col)) & "," & Trim(Str(row)))
        FillComQueue(ESC & "B")
        FillComQueue(Chr(16))
        EA408OptionsRowCursorOld = row
        EA408OptionsColCursorOld = col
    End Sub
    ''' <summary>
    ''' Moves the channel cursor in column 2, right after the channel digit on the main view.
    ''' </summary>
    Public Sub EA408DrawChannelCursor()
        ' The old row gets its separator back, flashing again if that channel is playing so that
        ' it matches EA408DrawSoundName.
        If EA408ChannelCursorOld > 0 Then
            FillComQueue(ESC & "O2," & Trim(Str(EA408ChannelCursorOld)))
            If ADJS_ChannelIsPlaying(EA408ChannelCursorOld) = True Then
                FillComQueue(ESC & "B")
                FillComQueue(Chr(58))
                FillComQueue(ESC & "N")
            Else
                FillComQueue(Chr(58))
            End If
        End If
        ' Cursor 0 draws nothing and keeps EA408ChannelCursorOld, so a move from 8 to 0 to 1
        ' restores row 8 twice and then marks row 1.
        If EA408ChannelCursor > 0 Then
            FillComQueue(ESC & "O2," & Trim(Str(EA408ChannelCursor)))
            If ADJS_ChannelIsPlaying(EA408ChannelCursor) = True Then
                FillComQueue(ESC & "B")
                FillComQueue(Chr(16))
                FillComQueue(ESC & "N")
            Else
                FillComQueue(Chr(16))
            End If
            EA408ChannelCursorOld = EA408ChannelCursor
        End If
    End Sub

    ''' <summary>
    ''' Enter acts according to the screen; screen ids without a case do nothing.
    ''' </summary>
    Public Sub EA408Button_Enter()
        Select Case EA408ActiveScreen 'enter Key
            Case 1  'main Screen
                ' On the main screen, and after the warning, Enter resets the display and rebuilds
                ' the main view; MainScreen(True) keeps the reset commands in the queue.
                EA408InitDisplay()
                EA408MainScreen(True)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 2 'option screen
                ' From the options page and the sound list, Enter simply returns to the main view.
                EA408MainScreen(False)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 3 'function menu
                EA408Menu1Function(EA408MenuParameter)
            Case 7 'soundlist screen
                EA408MainScreen(False)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
            Case 8  'fileto load screen
                ' On the file list, Enter opens the highlighted playlist.
                EA408LoadPlaylist()
            Case 10 'old playlist version warning
                EA408InitDisplay()
                EA408MainScreen(True)
                EA408DrawPresetList()
                EA408DrawAllSoundnames()
        End Select
    End Sub

    ''' <summary>
    ''' Applies one option change for a channel. For the flags, updown True sets and False clears;
    ''' for the groups, True counts up and False counts down. Every change is passed to three calls
    ''' in the same order: SetX, Set_X and T3_Set_X.
    ''' </summary>
    Public Sub EA408SoundOptionChange(ByVal opt As Integer, ByVal channel As Int16, ByVal updown As Boolean)  'change options
        ' Any error, such as CInt on a group value that is not a number, stops the change at that
        ' point and is reported.
        On Error GoTo ErrorHandler
        Select Case opt
            Case 1
                If updown = False Then
                    SetRestart(channel, False) 'change option
                    Set_Restart(channel, False) 'save change in Preset buffer
                    T3_Set_Restart(channel, False)
                Else
                    SetRestart(channel, True) 'change option
                    Set_Restart(channel, True) 'save change in Preset buffer
                    T3_Set_Restart(channel, True)
                End If
            Case 2
                If updown = False Then
                    SetLoop(channel, False)
                    Set_Loop(channel, False)
                    T3_Set_Loop(channel, False)
                Else
                    SetLoop(channel, True)
                    Set_Loop(channel, True)
                    T3_Set_Loop(channel, True)
                End If
            Case 3
                If updown = False Then
                    SetPause(channel, False)
                    Set_Pause(channel, False)
                    T3_Set_Pause(channel, False)
                Else
                    SetPause(channel, True)
                    Set_Pause(channel, True)
                    T3_Set_Pause(channel, True)
                End If
            Case 4
                If updown = False Then
                    SetHold(channel, False)
                    Set_Hold(channel, False)
                    T3_Set_Hold(channel, False)
                Else
                    SetHold(channel, True)
                    Set_Hold(channel, True)
                    T3_Set_Hold(channel, True)
                End If
            Case 5
                If updown = False Then
                    SetJump(channel, False)
                    Set_Jump(channel, False)
                    T3_Set_Jump(channel, False)
                Else
                    SetJump(channel, True)
                    Set_Jump(channel, True)
                    T3_Set_Jump(channel, True)
                End If
            Case 6
                If updown = False Then
                    SetAuto(channel, False)
                    Set_Auto(channel, False)
                    T3_Set_Autostart(channel, False)
                Else
                    SetAuto(channel, True)
                    Set_Auto(channel, True)
                    T3_Set_Autostart(channel, True)
                End If
            ' Play groups cycle through - and 1 to 32. Going down, - becomes 32, n becomes n - 1
            ' and 1 becomes -; going up, - becomes 1, n becomes n + 1 and 32 becomes -.
            Case 7
                If updown = False Then
                    Select Case Preset_TempBuffer.PlayGroup(channel)
                        Case "-"
                            SetPlayGroup(channel, "32", True)
                            Set_PlayGroup(channel, "32")
                            T3_Set_PlayGroup(channel, "32")
                        Case Else
                            ' After SetPlayGroup, the next two calls read PlayGroup back from
                            ' Preset_TempBuffer instead of using the computed text, so they
                            ' receive whatever SetPlayGroup left there; a down step from 7
                            ' computes 6.
                            If CInt(Preset_TempBuffer.PlayGroup(channel)) > 1 Then
                                SetPlayGroup(channel, CStr(CInt(Preset_TempBuffer.PlayGroup(channel)) - 1), True)
                                Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                                T3_Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                            Else
                                ' Values of 0 or below are left unchanged on a down step, since
                                ' only exactly 1 maps to -.
                                If Preset_TempBuffer.PlayGroup(channel) = "1" Then
                                    SetPlayGroup(channel, "-", True)
                                    Set_PlayGroup(channel, "-")
                                    T3_Set_PlayGroup(channel, "-")
                                End If
                            End If
                    End Select
                Else
                    Select Case Preset_TempBuffer.PlayGroup(channel)
                        Case "-"
                            SetPlayGroup(channel, "1", True)
                            Set_PlayGroup(channel, "1")
                            T3_Set_PlayGroup(channel, "1")
                        Case Else
                            If CInt(Preset_TempBuffer.PlayGroup(channel)) < 32 Then
                                SetPlayGroup(channel, CStr(CInt(Preset_TempBuffer.PlayGroup(channel)) + 1), True)
                                Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                                T3_Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                            Else
                                ' Values above 32 are left unchanged on an up step; only exactly
                                ' 32 wraps to -.
                                If Preset_TempBuffer.PlayGroup(channel) = "32" Then
                                    SetPlayGroup(channel, "-", True)
                                    Set_PlayGroup(channel, "-")
                                    T3_Set_PlayGroup(channel, "-")
                                End If
                            End If
                    End Select
                End If
            ' Stop groups follow the same cycle as play groups.
            Case 8
                If updown = False Then
                    Select Case Preset_TempBuffer.StopGroup(channel)
                        Case "-"
                            SetStopGroup(channel, "32", True)
                            Set_StopGroup(channel, "32")
                            T3_Set_StopGroup(channel, "32")
                        Case Else
                            If CInt(Preset_TempBuffer.StopGroup(channel)) > 1 Then
                                SetStopGroup(channel, CStr(CInt(Preset_TempBuffer.StopGroup(channel)) - 1), True)
                                Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                                T3_Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                            Else
                                If Preset_TempBuffer.StopGroup(channel) = "1" Then
                                    SetStopGroup(channel, "-", True)
                                    Set_StopGroup(channel, "-")
                                    T3_Set_StopGroup(channel, "-")
                                End If
                            End If
                    End Select
                Else
                    Select Case Preset_TempBuffer.StopGroup(channel)
                        Case "-"
                            SetStopGroup(channel, "1", True)
                            Set_StopGroup(channel, "1")
                            T3_Set_StopGroup(channel, "1")
                        Case Else
                            If CInt(Preset_TempBuffer.StopGroup(channel)) < 32 Then
                                SetStopGroup(channel, CStr(CInt(Preset_TempBuffer.StopGroup(channel)) + 1), True)
                                Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                                T3_Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                            Else
                                If Preset_TempBuffer.StopGroup(channel) = "32" Then
                                    SetStopGroup(channel, "-", True)
                                    Set_StopGroup(channel, "-")
                                    T3_Set_StopGroup(channel, "-")
                                End If
                            End If
                    End Select
                End If
        End Select
        Exit Sub
' Reports under this routine's name; a change stopped partway may have reached only some of the
' three calls.
ErrorHandler:
        ReportError("EA408SoundOptionChange")
    End Sub

    ''' <summary>
    ''' Redraws only the part of one options row that the last change affected, setting the
    ''' attribute before each label as EA408SoundOptionsScreen does.
    ''' </summary>
    Public Sub EA408SingleSoundOptionChange(ByVal opt As Integer, ByVal channel As Int16)
        On Error GoTo ErrorHandler
        Dim valueString As String
        Select Case opt
            ' Any flag change redraws all six flag labels of the row, since each label needs its
            ' own attribute.
            Case 1 To 6
                If Preset_TempBuffer.Restart(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O4," & CStr(channel)) 'add Option restart in 4th column
                FillComQueue("RST")
                If Preset_TempBuffer.Looped(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O8," & CStr(channel)) 'add Option Loop in 8th column
                FillComQueue("LOP")
                If Preset_TempBuffer.Pause(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O12," & CStr(channel)) 'add Option Pause in 12th column
                FillComQueue("PSE")
                If Preset_TempBuffer.Hold(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O16," & CStr(channel)) 'add Option Hold in 16th column
                FillComQueue("PWH")
                If Preset_TempBuffer.Jump(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O20," & CStr(channel)) 'add Option Jump in 20th column
                FillComQueue("JTN")
                If Preset_TempBuffer.Auto(channel) = True Then FillComQueue(ESC & "I") Else FillComQueue(ESC & "N")
                FillComQueue(ESC & "O24," & CStr(channel)) 'add Option Auto in 24th column
                FillComQueue("AUTO")
            Case 7
                FillComQueue(ESC & "N")
                valueString = Preset_TempBuffer.PlayGroup(channel)
                If valueString = "-" Then valueString = "--"
                FillComQueue(ESC & "O29," & CStr(channel))
                ' The trailing space clears a leftover digit when the value gets shorter; without
                ' it, PG10 followed by PG9 would show PG90.
                FillComQueue("PG" & valueString & " ")
            Case 8
                FillComQueue(ESC & "N")
                valueString = Preset_TempBuffer.StopGroup(channel)
                If valueString = "-" Then valueString = "--"
                FillComQueue(ESC & "O34," & CStr(channel))
                FillComQueue("SG" & valueString & " ")
        End Select
        ' Ends with ESC N so that later output is drawn plainly.
        FillComQueue(ESC & "N")
        Exit Sub
ErrorHandler:
        ReportError("EA408SingleSoundOptionChange")
    End Sub
    ''' <summary>
    ''' Returns the file name of one path list entry for a channel. For a channel above 8 the If
    ''' does nothing and execution falls through to the handler label, so the result is an empty
    ''' string; any error gives the same result.
    ''' </summary>
    Public Function EA408_Get_SoundlistEntry(ByVal channel As Int16, ByVal lindex As Integer) As String
        On Error GoTo ErrorHandler
        If channel > 8 Then
        Else : Dim soundname As String = ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, lindex), False)
            Return soundname
        End If
ErrorHandler:
        Return ""
    End Function

    Public Sub EA408DrawSoundListFrame()
        ' Draws the sound list frame on the left only while it is not yet visible, then moves the
        ' channel tab: the old channel's row gets a plain frame character, and the new one gets
        ' its digit in column 1 and a marker in column 2.
        If EA408SoundListIsVisible = False Then
            FillComQueue(ESC & "O1,1")
            ' In the preset-list layout the frame ends at column 26, next to the preset frame
            ' starting at 27; the other layout ends at column 40.
            If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked = True Then
                FillComQueue(" ÚÄÄÄÄÄ Sound List ÄÄÄÄÄÄ¿")
                FillComQueue(ESC & "O1,2")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,3")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,4")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,5")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,6")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,7")
                FillComQueue(" ³                       ³")
                FillComQueue(ESC & "O1,8")
                FillComQueue(" ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ")
            Else
                FillComQueue(" ÚÄÄÄÄÄÄÄÄÄÄÄÄ Sound List ÄÄÄÄÄÄÄÄÄÄÄÄÄ¿")
                FillComQueue(ESC & "O1,2")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,3")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,4")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,5")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,6")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,7")
                FillComQueue(" ³                                     ³")
                FillComQueue(ESC & "O1,8")
                FillComQueue(" ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ")
            End If
        End If
        ' The old tab is restored first and the new one drawn second, so when the channel has not
        ' changed the new marker wins.
        Select Case EA408SoundChannelOld
            Case 1
                FillComQueue(ESC & "O1,1") 'soundlist name
                FillComQueue(" Ú")
            Case 2 To 7
                FillComQueue(ESC & "O1," & Trim(Str(EA408SoundChannelOld))) 'soundlist name
                FillComQueue(" ³")
            Case 8
                FillComQueue(ESC & "O1,8") 'soundlist name
                FillComQueue(" À")
        End Select
        ' Rows 1 and 8 use different characters from rows 2 to 7 because they sit on the frame's
        ' corners.
        Select Case EA408SoundChannel
            Case 1
                FillComQueue(ESC & "O1,1") 'soundlist name
                FillComQueue("1")
                FillComQueue(ESC & "O2,1") 'soundlist name
                FillComQueue("Â")
            Case 2
                FillComQueue(ESC & "O1,2") 'soundlist name
                FillComQueue("2")
                FillComQueue(ESC & "O2,2") 'soundlist name
                FillComQueue("´")
            Case 3
                FillComQueue(ESC & "O1,3") 'soundlist name
                FillComQueue("3")
                FillComQueue(ESC & "O2,3") 'soundlist name
                FillComQueue("´")
            Case 4
                FillComQueue(ESC & "O1,4") 'soundlist name
                FillComQueue("4")
                FillComQueue(ESC & "O2,4") 'soundlist name
                FillComQueue("´")
            Case 5
                FillComQueue(ESC & "O1,5") 'soundlist name
                FillComQueue("5")
                FillComQueue(ESC & "O2,5") 'soundlist name
                FillComQueue("´")
            Case 6
                FillComQueue(ESC & "O1,6") 'soundlist name
                FillComQueue("6")
                FillComQueue(ESC & "O2,6") 'soundlist name
                FillComQueue("´")
            Case 7
                FillComQueue(ESC & "O1,7") 'soundlist name
                FillComQueue("7")
                FillComQueue(ESC & "O2,7") 'soundlist name
                FillComQueue("´")
            Case 8
                FillComQueue(ESC & "O1,8") 'soundlist name
                FillComQueue("8")
                FillComQueue(ESC & "O2,8") 'soundlist name
                FillComQueue("Á")
        End Select
        ' Later calls skip the full frame until EA408DrawAllSoundnames clears the flag.
        EA408SoundListIsVisible = True
    End Sub
    'Soundlist einblenden
    Public Sub EA408DrawSoundList(ByVal channel As Int16)
        ' Draws six entries of the channel's path list around PathlistIndex on rows 2 to 7, with
        ' the current entry on row 4, inside the frame from EA408DrawSoundListFrame.
        If channel > 8 Then Exit Sub
        On Error GoTo ErrorHandler
        Dim currentIndex As Integer
        Dim listCount As Integer
        Dim ArrayPresetList(6) As String
        Dim ArrayPresetListEntries(6) As String
        Dim i As Integer
        Dim stringLengthmax As Integer = 0
        Dim stringLengthmaxminus1 As Integer = 0
        Dim ComDisplayCommandPosMaxL As String = ""
        Dim ComDisplayCommandPosMaxR As String = ""
        ' The text width is 23 (columns 3 to 25) or 37 (columns 3 to 39), and the scroll markers
        ' go on the frame's right corners at column 26 or 40.
        If Preferences.rbtnEA408ChannelDisplayWithPresetList.Checked = True Then
            stringLengthmax = 23
            stringLengthmaxminus1 = 22
            ComDisplayCommandPosMaxL = "O26,1"
            ComDisplayCommandPosMaxR = "O26,8"
        Else
            stringLengthmax = 37
            stringLengthmaxminus1 = 36
            ComDisplayCommandPosMaxL = "O40,1"
            ComDisplayCommandPosMaxR = "O40,8"
        End If
        currentIndex = Preset_TempBuffer.PathlistIndex(channel)
        listCount = Preset_TempBuffer.ChannelFileListCount(channel)
        ' An empty path list leaves the previous rows on the display.
        If listCount < 1 Then Exit Sub
        If currentIndex - 2 >= 0 Then ArrayPresetListEntries(1) = EA408_Get_SoundlistEntry(channel, currentIndex - 2)
        If currentIndex - 1 >= 0 Then ArrayPresetListEntries(2) = EA408_Get_SoundlistEntry(channel, currentIndex - 1)
        ' The current entry gets a trailing space that counts toward the width, so in the narrow
        ' layout a 23-character name becomes 24 and is cut to 22 plus ~.
        ArrayPresetListEntries(3) = EA408_Get_SoundlistEntry(channel, currentIndex) & " "
        If currentIndex + 1 < listCount Then ArrayPresetListEntries(4) = EA408_Get_SoundlistEntry(channel, currentIndex + 1)
        If currentIndex + 2 < listCount Then ArrayPresetListEntries(5) = EA408_Get_SoundlistEntry(channel, currentIndex + 2)
        If currentIndex + 3 < listCount Then ArrayPresetListEntries(6) = EA408_Get_SoundlistEntry(channel, currentIndex + 3)
        ArrayPresetList(1) = Space(stringLengthmax)
        ArrayPresetList(2) = Space(stringLengthmax)
        ArrayPresetList(3) = Space(stringLengthmax)
        ArrayPresetList(4) = Space(stringLengthmax)
        ArrayPresetList(5) = Space(stringLengthmax)
        ArrayPresetList(6) = Space(stringLengthmax)
        If Len(ArrayPresetListEntries(1)) <= stringLengthmax Then ArrayPresetList(1) = LSet(ArrayPresetListEntries(1), stringLengthmax)
        If Len(ArrayPresetListEntries(2)) <= stringLengthmax Then ArrayPresetList(2) = LSet(ArrayPresetListEntries(2), stringLengthmax)
        If Len(ArrayPresetListEntries(3)) <= stringLengthmax Then ArrayPresetList(3) = LSet(ArrayPresetListEntries(3), stringLengthmax)
        If Len(ArrayPresetListEntries(4)) <= stringLengthmax Then ArrayPresetList(4) = LSet(ArrayPresetListEntries(4), stringLengthmax)
        If Len(ArrayPresetListEntries(5)) <= stringLengthmax Then ArrayPresetList(5) = LSet(ArrayPresetListEntries(5), stringLengthmax)
        If Len(ArrayPresetListEntries(6)) <= stringLengthmax Then ArrayPresetList(6) = LSet(ArrayPresetListEntries(6), stringLengthmax)
        ' Longer entries are cut to the width minus one and end in ~, so a 30-character name in
        ' the narrow layout shows 22 characters plus ~.
        If Len(ArrayPresetListEntries(1)) > stringLengthmax Then ArrayPresetList(1) = Left(ArrayPresetListEntries(1), stringLengthmaxminus1) & "~"
        If Len(ArrayPresetListEntries(2)) > stringLengthmax Then ArrayPresetList(2) = Left(ArrayPresetListEntries(2), stringLengthmaxminus1) & "~"
        If Len(ArrayPresetListEntries(3)) > stringLengthmax Then ArrayPresetList(3) = Left(ArrayPresetListEntries(3), stringLengthmaxminus1) & "~"
        If Len(ArrayPresetListEntries(4)) > stringLengthmax Then ArrayPresetList(4) = Left(ArrayPresetListEntries(4), stringLengthmaxminus1) & "~"
        If Len(ArrayPresetListEntries(5)) > stringLengthmax Then ArrayPresetList(5) = Left(ArrayPresetListEntries(5), stringLengthmaxminus1) & "~"
        If Len(ArrayPresetListEntries(6)) > stringLengthmax Then ArrayPresetList(6) = Left(ArrayPresetListEntries(6), stringLengthmaxminus1) & "~"
        ArrayPresetList(1) = EA408ConvertCharacters(ArrayPresetList(1))
        ArrayPresetList(2) = EA408ConvertCharacters(ArrayPresetList(2))
        ArrayPresetList(3) = EA408ConvertCharacters(ArrayPresetList(3))
        ArrayPresetList(4) = EA408ConvertCharacters(ArrayPresetList(4))
        ArrayPresetList(5) = EA408ConvertCharacters(ArrayPresetList(5))
        ArrayPresetList(6) = EA408ConvertCharacters(ArrayPresetList(6))
        ' Makes sure each row is a full-width string, so it overwrites the previous entry
        ' completely.
        For i = 1 To 6
            If ArrayPresetList(i) = "" Then ArrayPresetList(i) = Space(stringLengthmax)
        Next i
        FillComQueue(ESC & "O3,2" & ArrayPresetList(1))
        FillComQueue(ESC & "O3,3" & ArrayPresetList(2))
        FillComQueue(ESC & "I")
        FillComQueue(ESC & "O3,4" & ArrayPresetList(3))
        FillComQueue(ESC & "N")
        FillComQueue(ESC & "O3,5" & ArrayPresetList(4))
        FillComQueue(ESC & "O3,6" & ArrayPresetList(5))
        FillComQueue(ESC & "O3,7" & ArrayPresetList(6))

        ' Uses the same marker rules as EA408DrawPresetList: an up marker for index >= 3, and a
        ' down marker when the count exceeds index + 4.
        If currentIndex > 2 Then
            FillComQueue(ESC & ComDisplayCommandPosMaxL)
            FillComQueue(Chr(30))
        Else
            FillComQueue(ESC & ComDisplayCommandPosMaxL)
            FillComQueue(Chr(191))
        End If
        If listCount > currentIndex + 4 Then
            FillComQueue(ESC & ComDisplayCommandPosMaxR)
            FillComQueue(Chr(31))
        Else
            FillComQueue(ESC & ComDisplayCommandPosMaxR)
            FillComQueue(Chr(217))
        End If
        Exit Sub
ErrorHandler:
        ReportError("EA408DrawSoundList")
    End Sub
    Public Sub ComGCK950(ByVal msg As Integer)
    End Sub

    Public Sub EA408SelectDisplay(ByVal state As Boolean)
    End Sub
    Public Sub EA408DrawDriveList()
    End Sub
    Public Sub EA408DrawFolderList()
    End Sub
    Public Function EA408ExtractFolderName(ByVal fPath As String) As String
        Return ""
    End Function
End Module
