''' <summary>
''' Builds text commands for a serially attached keypad display and drives it from key numbers.
''' Every drawing routine hands its command strings to RS232Remotes.FillComQueue, and the key
''' routines turn key numbers into playback, preset and menu actions. Shared module fields hold all
''' the state between calls. EA9710ActiveScreen records which screen was last built and decides
''' which drawing and key branches act. EA9710ScreenLayout picks one of four position tables, and
''' the selection and inversion fields remember the current highlight so the old one can be redrawn
''' before the new one. Many routines do nothing until EA9710_GetCTSState has set EA9710Found, and
''' full screens are rebuilt by the Redraw routines from Preset_TempBuffer and FENNEVIA.
''' </summary>
Module EA9710Display

#Region "Variable"

    'CTS Flag
    Public EA9710Found As Boolean

    'Holding Keys
    Public EA9710KeyRepeatWaitTime As Integer = 500
    ''' <summary>
    ''' One flag per key number, used at indexes 1 to 32. It is set True when a press is reported.
    ''' EA9710_KeyMessages compares it with EA9710KeyPressed on a keynr 0 call, so each press and
    ''' each release fires its action once. Index 0 is not read by that loop.
    ''' </summary>
    Public EA9710Key(32) As Boolean
    ''' <summary>
    ''' Key state that has already been acted on. A channel counts as newly pressed when EA9710Key
    ''' is True and this is False, and as released in the opposite case. Each transition flips this
    ''' flag, so repeated keynr 0 calls do nothing until the key changes again.
    ''' </summary>
    Public EA9710KeyPressed(32) As Boolean
    ''' <summary>
    ''' Key number stored by EA9710KeyRepeat when it arms MainForm.KeyRepeatTimer. Only the
    ''' repeatable keys 19, 22, 23, 24, 27, 30, 31 and 32 reach that assignment.
    ''' </summary>
    Public EA9710RepeatKey As Short
    ''' <summary>
    ''' EA9710KeyRepeat sets this True on keynr 109 and False on every other key except 0. A later
    ''' keynr 0 stops the repeat timer only while it is True.
    ''' </summary>
    Public EA9710KeyStatus As Boolean

    'Screen Mode
    Public EA9710ScreenLayout As Integer = 1
    ''' <summary>
    ''' Screen last built. EA9710RedrawScreen sets 1, EA9710ButtonEnter sets 2, the menu key sets 3,
    ''' the file screen 4, the playlist and preset box 6, the hotkey grid 7 and messages 9. Name,
    ''' time, number and progress routines return unless it is 1 (or 7 for the hotkey ones), and
    ''' every button handler branches on it.
    ''' </summary>
    Public EA9710ActiveScreen As Integer = 1

    'Locking Keys in case of double keys
    Public EA9710KeyRejectTime As Single

    'Selecting Sounds
    Public EA9710SelectedSound As Short
    Public EA9710OptionBurstMode As Boolean = True
    ''' <summary>
    ''' When True, the hotkey grid of 32 cells replaces the eight sound frames. In this mode keys 9
    ''' to 32 on channels with a loaded sound act as play keys. Main-menu row 7 toggles it together
    ''' with Preferences.chkEA9710HotkeyMode.
    ''' </summary>
    Public EA9710HotkeyMode As Boolean = False

    ''' <summary>
    ''' Per-channel arming for a second stop press. It is set when a stop press hits a channel with
    ''' the Pause option. It is cleared when that channel's play key is pressed or when the rewind
    ''' to zero runs.
    ''' </summary>
    Public EA9710DoubleStopKey(32) As Boolean

    'Preset and Recent Playlists Boxes
    Public EA9710PlaylistIndex As Integer
    ''' <summary>
    ''' Row of MainForm.lstPresets shown at the marker in the big preset list. EA9710ButtonPlusMinus
    ''' keeps it between 0 and Items.Count - 1.
    ''' </summary>
    Public EA9710PresetIndex As Integer

    Public EA9710CTSMissingTime As Long = 0

    ''' <summary>
    ''' Frame or cell number drawn by the last selection call. The button handlers redraw it with
    ''' clear set to True before drawing the new one. The value 0 means no earlier frame is redrawn.
    ''' </summary>
    Public EA9710PreviousSelectionFrame As Integer
    ''' <summary>
    ''' True while a sound frame or hotkey cell is selected. Enter opens the setting box only when
    ''' it is True, and plus or minus step the chain only when it is True. Moving the selection to 0
    ''' sets it False.
    ''' </summary>
    Public EA9710SoundFrameSelected As Boolean

    ''' <summary>
    ''' Contrast level tracked on the PC side, starting at 5. EA9710SetContrast changes it by one
    ''' per step command it queues and sets it to 5 whenever it queues the reset command. It
    ''' therefore stays in step with what was sent only if every change goes through that routine.
    ''' </summary>
    Public EA9710DisplayContrast As Integer = 5

    ''' <summary>
    ''' Option row highlighted in the sound setting box (1 to 14). The next line keeps the row
    ''' highlighted before it. EA9710ButtonUpDown sends the old row and then the new row to
    ''' EA9710InvertSoundSettingOption, then copies New into Old.
    ''' </summary>
    Public EA9710InvertedOptionNew As Integer
    Public EA9710InvertedOptionOld As Integer
    ''' <summary>
    ''' Main-menu row highlighted (1 to 7) and the previous one, handled the same way. Both start at
    ''' 0, which Choose in EA9710InvertMainMenuOption turns into Nothing. Stepping from 0 gives 1
    ''' going forward and 7 going back.
    ''' </summary>
    Public EA9710InvertedMenuNew As Integer
    Public EA9710InvertedMenuOld As Integer
    ''' <summary>
    ''' Row passed to EA9710InvertFileMenuSelection when EA9710SelectionsMainMenu builds the file
    ''' screen.
    ''' </summary>
    Public EA9710InvertedFileMenuNew As Integer
    Public EA9710InvertedFileMenuOld As Integer
    ''' <summary>
    ''' Which box of the playlist and preset screen is active: 1 for the recent playlists and 2 for
    ''' the presets. It decides what plus, minus and Enter act on there.
    ''' </summary>
    Public EA9710InvertedPlaylistMenuNew As Integer
    Public EA9710InvertedPlaylistMenuOld As Integer

    ''' <summary>
    ''' Raised for the whole of EA9710RestartConsole. While it is set, EA9710_KeyMessages drops
    ''' every key during the rebuild.
    ''' </summary>
    Public EA9710NoKeysAllowed As Boolean

    ''' <summary>
    ''' Bar end value last drawn per channel, indexes 1 to 32. The progress routines queue bar
    ''' commands only when a newly computed segment differs from this value, so repeated calls with
    ''' an unchanged segment queue nothing.
    ''' </summary>
    Public EA9710RecentSegmentSize(32) As Integer

    'File Screen
    Public EA9710PlaylistPath As String = ""
    ''' <summary>
    ''' Playlist file names without their folder, filled by EA9710_FillFileList. After that call it
    ''' holds at least element 0, which is "" when no file matched.
    ''' </summary>
    Public EA9710FileList() As String
    ''' <summary>
    ''' Index of the file-list entry shown at the marker. EA9710_FillFileList moves it to the loaded
    ''' playlist when that file is listed, and resets it to 0 when it falls outside the new list.
    ''' </summary>
    Public EA9710FileListIndex As Integer = 0

#End Region

#Region "Serial Port"

    ''' <summary>
    ''' Copies MainForm.COMPort1.CtsHolding into EA9710Found. The routines that check EA9710Found
    ''' return early while it is False, so they start or stop queuing commands from the next call
    ''' on.
    ''' </summary>
    Public Sub EA9710_GetCTSState()

        If MainForm.COMPort1.CtsHolding = True Then
            EA9710Found = True
        Else
            EA9710Found = False
        End If

    End Sub

#End Region

#Region "File Screen"

    ''' <summary>
    ''' Starts the file browser: clears the screen, queues the header box and marks screen 4. The
    ''' list rows are drawn separately by EA9710DrawFileList, which EA9710SelectionsMainMenu calls
    ''' right after this. On screen 4, plus and minus scroll EA9710FileList and Enter opens the
    ''' entry at the marker.
    ''' </summary>
    Public Sub EA9710DrawFileScreen()

        EA9710ClearScreen()

        'Header Box
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "315,5,5,235,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "312,30, Files " & vbCr, 0)

        ' Screen 4 makes EA9710ButtonPlusMinus scroll the file list and EA9710ButtonEnter open the
        ' chosen file.
        EA9710ActiveScreen = 4

    End Sub

#End Region

#Region "Menu Screen"

    ''' <summary>
    ''' Queues the menu caption and seven row boxes with their labels. The row texts follow the
    ''' option numbers that EA9710SelectionsMainMenu acts on: 1 load, 2 save, 4 recall preset and 7
    ''' hotkey toggle, while rows 3, 5 and 6 show "-" and do nothing there. EA9710ActiveScreen is
    ''' not set here; the menu key sets 3 before calling this.
    ''' </summary>
    Public Sub EA9710DrawMainMenuBox()

        On Error GoTo ErrorHandler

        EA9710ClearScreen()

        'Caption
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "297,85,Main Menu" & vbCr, 0)

        'Data
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
        ' The box commands step down by 30 per row (285, 255, ... 105). EA9710InvertMainMenuOption
        ' uses the same step, so the two tables must change together.
        RS232Remotes.FillComQueue("N" & "285,10,263,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "270,15,Load Playlist" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "255,10,233,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "240,15,Save Playlist" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "225,10,203,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "210,15,-" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "195,10,173,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "180,15,Recall Preset" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "165,10,143,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "150,15,-" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "135,10,113,230,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "120,15,-" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "105,10,83,230,2" & vbCr, 0)
        ' The label offers the opposite of the current state. With hotkey mode off it reads ON,
        ' and choosing row 7 switches the mode on.
        If EA9710HotkeyMode = False Then
            RS232Remotes.FillComQueue("Z" & "90,15,HOTKEY Mode ON" & vbCr, 0)
        Else
            RS232Remotes.FillComQueue("Z" & "90,15,HOTKEY Mode OFF" & vbCr, 0)
        End If

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawMainMenuBox")

    End Sub

    ''' <summary>
    ''' Highlights menu row optnr by queuing the row's command between V5 and V1. Choose returns
    ''' Nothing for 0, which is the starting value of both inversion fields, so in that case only a
    ''' bare vbCr is queued between them.
    ''' </summary>
    Public Sub EA9710InvertMainMenuOption(optnr As Integer)

        On Error GoTo ErrorHandler

        ' The seven entries differ only in their first two numbers, which drop by 30 per row from
        ' 264 down to 84. This matches the spacing of the boxes queued by EA9710DrawMainMenuBox.
        Dim comtxt As String = Choose(optnr, "I264,11,284,229", "I234,11,254,229", "I204,11,224,229", "I174,11,194,229", "I144,11,164,229", "I114,11,134,229", "I84,11,104,229")

        RS232Remotes.FillComQueue("V5" & vbCr, 0)
        RS232Remotes.FillComQueue(comtxt & vbCr, 0)
        RS232Remotes.FillComQueue("V1" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710InvertMainMenuOption")

    End Sub

#End Region

#Region "Sound Settings"

    Public Sub EA9710DrawPresetFrame()

        On Error GoTo ErrorHandler

        ' Both gates must pass: no device means nothing is sent, and other screens must not get
        ' this frame drawn over them.
        If EA9710Found = False Then Exit Sub

        If EA9710ActiveScreen <> 1 Then Exit Sub

        ' Only layouts 3 and 4 carry a preset header and preset list. Their sound frames, drawn by
        ' EA9710DrawSoundFrames, end at 44 instead of 2.
        Select Case EA9710ScreenLayout

            Case 1, 2 : Exit Sub
            Case 3, 4

                'Set Frame
                RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
                RS232Remotes.FillComQueue("B" & "37,0,0,240" & vbCr, 0)
                RS232Remotes.FillComQueue("Z" & "34,90,Presets" & vbCr, 0)
                ' The F setting is left at 12,3, the same value EA9710DrawSoundNumbers and
                ' EA9710InvertSoundNumber restore at their end.
                RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawPresetFrame")

    End Sub

    ''' <summary>
    ''' Queues DL and then, for each of the eight channels, a B and a G command from the table for
    ''' the current layout. Layouts 1 and 2 step each frame by 40 (319 down to 39) and layouts 3 and
    ''' 4 by 35 (319 down to 74). The other eight-entry channel tables in this module follow the
    ''' same 40 or 35 step, so a layout change touches all of them.
    ''' </summary>
    Public Sub EA9710DrawSoundFrames()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        ' The arrays are filled from index 1. Element 0 stays unused and the loop below reads 1 to
        ' 8.
        Dim framebox(8) As String
        Dim vertibox(8) As String
        Dim linecontrol(8) As String

        Dim i As Integer

        ' A layout value outside 1 to 4 leaves every entry empty, and only bare vbCr lines are
        ' queued.
        Select Case EA9710ScreenLayout

            Case 1, 2

                framebox(1) = "B319,0,282,239"
                vertibox(1) = "G319,21,282,21"
                framebox(2) = "B279,0,242,239"
                vertibox(2) = "G279,21,242,21"
                framebox(3) = "B239,0,202,239"
                vertibox(3) = "G239,21,202,21"
                framebox(4) = "B199,0,162,239"
                vertibox(4) = "G199,21,162,21"
                framebox(5) = "B159,0,122,239"
                vertibox(5) = "G159,21,122,21"
                framebox(6) = "B119,0,82,239"
                vertibox(6) = "G119,21,82,21"
                framebox(7) = "B79,0,42,239"
                vertibox(7) = "G79,21,42,21"
                framebox(8) = "B39,0,2,239"
                vertibox(8) = "G39,21,2,21"

            Case 3, 4

                framebox(1) = "B319,0,289,239"
                vertibox(1) = "G319,21,289,21"
                framebox(2) = "B284,0,254,239"
                vertibox(2) = "G284,21,254,21"
                framebox(3) = "B249,0,219,239"
                vertibox(3) = "G249,21,219,21"
                framebox(4) = "B214,0,184,239"
                vertibox(4) = "G214,21,184,21"
                framebox(5) = "B179,0,149,239"
                vertibox(5) = "G179,21,149,21"
                framebox(6) = "B144,0,114,239"
                vertibox(6) = "G144,21,114,21"
                framebox(7) = "B109,0,79,239"
                vertibox(7) = "G109,21,79,21"
                framebox(8) = "B74,0,44,239"
                vertibox(8) = "G74,21,44,21"

        End Select

        RS232Remotes.FillComQueue("DL" & vbCr, 0)

        For i = 1 To 8

            RS232Remotes.FillComQueue(framebox(i) & vbCr, 0)
            RS232Remotes.FillComQueue(vertibox(i) & vbCr, 0)

        Next

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundFrames")

    End Sub

    ''' <summary>
    ''' Writes the channel digits 1 to 8 into the frames. They are bracketed by F14,3 with M1 before
    ''' and F12,3 with M4 after. EA9710InvertSoundNumber uses the same bracket and the same number
    ''' strings, so both tables must change together.
    ''' </summary>
    Public Sub EA9710DrawSoundNumbers()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim numbers(8) As String
        Dim i As Integer

        Select Case EA9710ScreenLayout

            ' Layouts 1 and 2 step by 40 from 282, and layouts 3 and 4 step by 35 from 285.
            Case 1, 2

                numbers(1) = "Z282,3,1"
                numbers(2) = "Z242,3,2"
                numbers(3) = "Z202,3,3"
                numbers(4) = "Z162,3,4"
                numbers(5) = "Z122,3,5"
                numbers(6) = "Z82,3,6"
                numbers(7) = "Z42,3,7"
                numbers(8) = "Z2,3,8"

            Case 3, 4

                numbers(1) = "Z285,3,1"
                numbers(2) = "Z250,3,2"
                numbers(3) = "Z215,3,3"
                numbers(4) = "Z180,3,4"
                numbers(5) = "Z145,3,5"
                numbers(6) = "Z110,3,6"
                numbers(7) = "Z75,3,7"
                numbers(8) = "Z40,3,8"

        End Select

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F14,3" & vbCr, 0)
        RS232Remotes.FillComQueue("M1" & vbCr, 0)

        ' numbers(i) is joined with + rather than &. Both operands are strings here, so the result
        ' is the same plain concatenation.
        For i = 1 To 8

            RS232Remotes.FillComQueue(numbers(i) + vbCr, 0)

        Next

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F12,3" & vbCr, 0)
        RS232Remotes.FillComQueue("M4" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundNumbers")

    End Sub

    ''' <summary>
    ''' Draws a frame around a selected soundlist slot in the preset window.
    ''' </summary>
    ''' <param name="framenr">Frame to draw.</param>
    ''' <param name="clear">True for clearing the frame before each redraw to avoid graphic glitches.</param>
    Public Sub EA9710DrawSoundSelectionFrame(framenr As Integer, clear As Boolean)

        ' The summary above describes clear. The frame number picks one of eight K commands per
        ' layout pair, with the same 40 or 35 step as the frames.
        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim comtext As String = ""

        ' A framenr outside 1 to 8 leaves comtext empty. This includes 0, which EA9710ButtonUpDown
        ' passes when the selection wraps to none. In that case only the surrounding mode commands
        ' and a bare vbCr are queued.
        Select Case EA9710ScreenLayout

            Case 1, 2

                Select Case framenr
                    Case 1 : comtext = "K318,22,283,238"
                    Case 2 : comtext = "K278,22,243,238"
                    Case 3 : comtext = "K238,22,203,238"
                    Case 4 : comtext = "K198,22,163,238"
                    Case 5 : comtext = "K158,22,123,238"
                    Case 6 : comtext = "K118,22,83,238"
                    Case 7 : comtext = "K78,22,43,238"
                    Case 8 : comtext = "K38,22,3,238"
                End Select

            Case 3, 4

                Select Case framenr
                    Case 1 : comtext = "K318,22,290,238"
                    Case 2 : comtext = "K283,22,255,238"
                    Case 3 : comtext = "K248,22,220,238"
                    Case 4 : comtext = "K213,22,185,238"
                    Case 5 : comtext = "K178,22,150,238"
                    Case 6 : comtext = "K143,22,115,238"
                    Case 7 : comtext = "K108,22,80,238"
                    Case 8 : comtext = "K73,22,45,238"
                End Select

        End Select

        ' EA9710ButtonUpDown calls with clear True for the frame being left and with False for the
        ' new one. Only the True call wraps the K command in V2 and V1.
        If clear = True Then

            RS232Remotes.FillComQueue("V2" & vbCr, 0)

        End If

        ' Layouts 1 to 3 send Q2,2 before the K command and layout 4 sends nothing there. Q1,1
        ' follows in every layout.
        Select Case EA9710ScreenLayout
            Case 1, 2, 3
                RS232Remotes.FillComQueue("Q2,2" & vbCr, 0)
            Case 4
        End Select

        RS232Remotes.FillComQueue(comtext + vbCr, 0)

        RS232Remotes.FillComQueue("Q1,1" & vbCr, 0)

        If clear = True Then

            RS232Remotes.FillComQueue("V1" & vbCr, 0)

        End If

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundSelectionFrame")

    End Sub

#End Region

#Region "Messages"

    ''' <summary>
    ''' Shows one or two lines of text and switches EA9710ActiveScreen to 9, from which the menu key
    ''' and Enter redraw the normal screen. length is passed only with the last line queued, as the
    ''' second argument of FillComQueue; every other call in the module passes 0 there. withBox
    ''' False writes over the current screen without clearing it.
    ''' </summary>
    Public Sub EA9710MessageScreen(msg1 As String, msg2 As String, length As Integer, withBox As Boolean)

        If EA9710Found = False Then Exit Sub

        ' Screen 9 also stops the name, time and progress routines, which return for any screen
        ' above 1.
        EA9710ActiveScreen = 9

        If withBox = True Then

            EA9710ClearScreen()
            RS232Remotes.FillComQueue("N200,10,140,230,2" & vbCr, 0)

        End If

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F11,3" & vbCr, 0)

        ' Two lines go at 175 and 160. A single line goes at 168, between them.
        If msg2 <> "" Then

            RS232Remotes.FillComQueue("Z175,20," + msg1 + vbCr, 0)
            RS232Remotes.FillComQueue("Z160,20," + msg2 + vbCr, length)

        Else

            RS232Remotes.FillComQueue("Z168,20," + msg1 + vbCr, length)

        End If

    End Sub

#End Region

#Region "Display Control"

    ''' <summary>
    ''' Rebuilds the console from scratch. It queues the two ESC ESC commands and M4, clears,
    ''' replays the start screen from EA9710InitDisplay, forgets any selection and then draws the
    ''' screen for the current mode. Keys are blocked for the whole sequence through
    ''' EA9710NoKeysAllowed.
    ''' </summary>
    Public Sub EA9710RestartConsole()

        On Error GoTo ErrorHandler

        EA9710NoKeysAllowed = True

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "E" & vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "G" & vbCr, 0)
        RS232Remotes.FillComQueue("M4" & vbCr, 0)

        EA9710ClearScreen()
        EA9710InitDisplay()
        ' The selection is cleared before the redraw so the Redraw routines draw no stale frame,
        ' and so the next up or down press starts from 0.
        EA9710SelectedSound = 0
        EA9710PreviousSelectionFrame = 0
        EA9710SoundFrameSelected = False

        If EA9710HotkeyMode = True Then

            ' EA9710MessageScreen sets screen 9 and EA9710RedrawHotkeyScreen sets 7 right after.
            ' The message is only a notice queued ahead of the grid commands.
            EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
            EA9710RedrawHotkeyScreen()

        Else

            EA9710RedrawScreen()

        End If

        EA9710NoKeysAllowed = False

        Exit Sub

ErrorHandler:
        ReportError("EA9710RestartConsole")

    End Sub

    ''' <summary>
    ''' Queues the single DL command that starts every full redraw. It checks EA9710Found itself,
    ''' but callers without their own check, such as EA9710DrawFileScreen, still queue their other
    ''' commands.
    ''' </summary>
    Public Sub EA9710ClearScreen()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        RS232Remotes.FillComQueue("DL" + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710ClearScreen")

    End Sub

    ''' <summary>
    ''' Queues the start screen: DL, F65535, a border box, a title, three text lines with different
    ''' F settings, and Y commands between them. At the end it re-sends the stored contrast.
    ''' </summary>
    Public Sub EA9710InitDisplay()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        RS232Remotes.FillComQueue("DL" + vbCr, 0)

        RS232Remotes.FillComQueue("F65535" + vbCr, 0)
        RS232Remotes.FillComQueue("N" + "310,10,10,230,3" & vbCr, 0)

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F4,3" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "210,30,T E A T R O" + vbCr, 0)

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Y14" & vbCr, 0)

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F1,3" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "160,30,Initializing Remote..." + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "30,65,(c)2011 Vendor" + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "15,45,www.vendor.example" + vbCr, 0)

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Y11" & vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F2,3" & vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Y12" & vbCr, 0)

        ' The value passed equals EA9710DisplayContrast, so neither of the one-step branches
        ' matches and EA9710SetContrast resets and steps. For a stored 7 that gives Z followed by
        ' two P commands (i = 6 and 7), which ends at 7 again.
        EA9710SetContrast(EA9710DisplayContrast)

        Exit Sub

ErrorHandler:
        ReportError("EA9710InitDisplay")

    End Sub

    ''' <summary>
    ''' Walks oldName one character at a time. Each accented letter listed in a Case line becomes
    ''' the single character code given there, § becomes $ and ´ becomes '. All other characters
    ''' pass through unchanged. Because every replacement is one character long, the result has the
    ''' input's length, so callers may pad before or after converting and keep the same width. Empty
    ''' or Nothing input returns "".
    ''' </summary>
    Public Function EA9710ConvertCharacters(oldName As String) As String

        Dim newName As String = ""

        newName = ""

        Dim x As String
        Dim i As Integer

        ' Len(Nothing) is 0, so a Nothing name skips the loop and returns "".
        For i = 1 To Len(oldName)

            x = Mid(oldName, i, 1)

            Select Case x

                'Umlaute
                Case "Ä" : x = Chr(142)
                Case "Ö" : x = Chr(153)
                Case "Ü" : x = Chr(154)
                Case "ä" : x = Chr(132)
                Case "ö" : x = Chr(148)
                Case "ü" : x = Chr(129)
                Case "ß" : x = Chr(225)

                'French Terms
                Case "é" : x = Chr(130)
                Case "â" : x = Chr(131)
                Case "à" : x = Chr(133)
                Case "ç" : x = Chr(135)
                Case "ê" : x = Chr(136)
                Case "è" : x = Chr(138)
                Case "ô" : x = Chr(147)
                Case "ò" : x = Chr(149)
                Case "û" : x = Chr(150)
                Case "ù" : x = Chr(151)
                Case "á" : x = Chr(160)
                Case "ó" : x = Chr(162)
                Case "ú" : x = Chr(163)

                Case "§" : x = "$"
                Case "´" : x = "'"

            End Select

            newName = newName & x

        Next

        Return newName

    End Function

    ''' <summary>
    ''' Builds the name line of one sound frame: the converted name, an optional group prefix,
    ''' fixed-width padding and a position picked by layout and channel. Nothing is queued without a
    ''' device, on any screen above 1, or for channels above 8.
    ''' </summary>
    Public Sub EA9710DrawSoundName(sname As String, channel As Short)

        Dim comtext As String = "0"
        Dim comtext2 As String = ""
        Dim tmpname As String = ""

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen > 1 Then Exit Sub
        If channel > 8 Then Exit Sub

        'Convert Name
        tmpname = EA9710ConvertCharacters(sname)

        'Add File Group Information
        If tmpname.Contains(">") = False Then

            If Preset_TempBuffer.PlayGroup(channel) <> "-" And Preset_TempBuffer.StopGroup(channel) <> "-" Then

                tmpname = "P" & Preset_TempBuffer.PlayGroup(channel) & "/S" & Preset_TempBuffer.StopGroup(channel) & ":" & tmpname

            Else

                If Preset_TempBuffer.PlayGroup(channel) <> "-" Then

                    tmpname = "P" & Preset_TempBuffer.PlayGroup(channel) & ":" & tmpname

                Else

                    If Preset_TempBuffer.StopGroup(channel) <> "-" Then

                        tmpname = "S" & Preset_TempBuffer.StopGroup(channel) & ":" & tmpname

                    End If

                End If

            End If

        End If

        ' The prefix counts toward the width. Names up to 20 characters are padded to 21 so the
        ' rest of a longer earlier name is overwritten. Longer names are cut to 20 characters plus
        ' "~".
        Select Case Len(tmpname)

            ' An empty name still sends 21 spaces, so the frame's name line is blanked rather than
            ' left as it was.
            Case Is = 0

                comtext2 = Space(21)

            Case Is < 20

                comtext2 = Space(21)
                comtext2 = LSet(tmpname, 21)

            Case Is = 20

                comtext2 = LSet(tmpname, 21)

            Case Is > 20

                comtext2 = Left(tmpname, 20) & "~"

        End Select

        ' Layouts 1 and 2 step by 40 but start 4 apart (296 and 300), and layouts 3 and 4 step by
        ' 35 starting at 300 and 302. Any other layout leaves comtext at "0", which is then sent
        ' in front of the name.
        Select Case EA9710ScreenLayout

            Case 1

                comtext = Choose(channel, "Z296,25,", "Z256,25,", "Z216,25,", "Z176,25,", "Z136,25,", "Z96,25,", "Z56,25,", "Z16,25,")

            Case 2

                comtext = Choose(channel, "Z300,25,", "Z260,25,", "Z220,25,", "Z180,25,", "Z140,25,", "Z100,25,", "Z60,25,", "Z20,25,")

            Case 3

                comtext = Choose(channel, "Z300,25,", "Z265,25,", "Z230,25,", "Z195,25,", "Z160,25,", "Z125,25,", "Z90,25,", "Z55,25,")

            Case 4

                comtext = Choose(channel, "Z302,25,", "Z267,25,", "Z232,25,", "Z197,25,", "Z162,25,", "Z127,25,", "Z92,25,", "Z57,25,")

        End Select

        RS232Remotes.FillComQueue(comtext + comtext2 + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundName")

    End Sub

    ''' <summary>
    ''' Draws the time text of one frame with the same gates as EA9710DrawSoundName. Callers pass
    ''' "--:--" for list-driven channels and five spaces to blank the field.
    ''' </summary>
    Public Sub EA9710DrawSoundTime(stime As String, channel As Short)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen > 1 Then Exit Sub

        ' Only the last five characters are kept, so "1:02:03" is sent as "02:03".
        If Len(stime) > 5 Then stime = Microsoft.VisualBasic.Right(stime, 5)

        If channel > 8 Then Exit Sub

        Dim comtext As String = "0"
        Dim comtext2 As String = ""
        Dim y As String

        ' Digit d is sent as Chr(16 + d), so "0" becomes Chr(16) and "9" becomes Chr(25). Colon,
        ' dash and space pass through and any other character becomes "?". For example, "03:5x" is
        ' sent as Chr(16), Chr(19), ":", Chr(21), "?".
        For i = 1 To Len(stime)

            y = Mid(stime, i, 1)

            Select Case y

                Case "0" : comtext2 = comtext2 & Chr(16)
                Case "1" : comtext2 = comtext2 & Chr(17)
                Case "2" : comtext2 = comtext2 & Chr(18)
                Case "3" : comtext2 = comtext2 & Chr(19)
                Case "4" : comtext2 = comtext2 & Chr(20)
                Case "5" : comtext2 = comtext2 & Chr(21)
                Case "6" : comtext2 = comtext2 & Chr(22)
                Case "7" : comtext2 = comtext2 & Chr(23)
                Case "8" : comtext2 = comtext2 & Chr(24)
                Case "9" : comtext2 = comtext2 & Chr(25)
                Case ":" : comtext2 = comtext2 & ":"
                Case "-" : comtext2 = comtext2 & "-"
                Case " " : comtext2 = comtext2 & " "
                Case Else : comtext2 = comtext2 & "?"

            End Select

        Next

        ' The step pattern matches the name table. In layouts 3 and 4 the entries start one lower
        ' than the name entries (299 against 300, and 301 against 302).
        Select Case EA9710ScreenLayout

            Case 1

                comtext = Choose(channel, "Z296,196,", "Z256,196,", "Z216,196,", "Z176,196,", "Z136,196,", "Z96,196,", "Z56,196,", "Z16,196,")

            Case 2

                comtext = Choose(channel, "Z300,196,", "Z260,196,", "Z220,196,", "Z180,196,", "Z140,196,", "Z100,196,", "Z60,196,", "Z20,196,")

            Case 3

                comtext = Choose(channel, "Z299,196,", "Z264,196,", "Z229,196,", "Z194,196,", "Z159,196,", "Z124,196,", "Z89,196,", "Z54,196,")

            Case 4

                comtext = Choose(channel, "Z301,196,", "Z266,196,", "Z231,196,", "Z196,196,", "Z161,196,", "Z126,196,", "Z91,196,", "Z56,196,")

        End Select

        RS232Remotes.FillComQueue(comtext + comtext2 + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundTime")

    End Sub

    ''' <summary>
    ''' Redraws one channel number either highlighted or plain. inverse True queues E with the area
    ''' from the table followed by M2. False queues L with the same area followed by M1. The number
    ''' text and the closing F12,3 and M4 then match EA9710DrawSoundNumbers. EA9710RedrawScreen
    ''' calls this with True for each playing channel.
    ''' </summary>
    Public Sub EA9710InvertSoundNumber(channel As Short, inverse As Boolean)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen > 1 Then Exit Sub

        'Draw Number

        If channel > 8 Then Exit Sub

        Dim comtext As String = ""
        Dim comtext2 As String = ""

        Select Case EA9710ScreenLayout

            ' In layouts 1 and 2 the area runs from the lower to the higher number (284 to 317),
            ' while layouts 3 and 4 list the higher number first (317 to 291). The number strings
            ' are those of EA9710DrawSoundNumbers.
            Case 1, 2

                comtext = Choose(channel, "284,2,317,19", "244,2,277,19", "204,2,237,19", "164,2,197,19", "124,2,157,19", "84,2,117,19", "44,2,77,19", "4,2,37,19")

                comtext2 = Choose(channel, "Z282,3,1", "Z242,3,2", "Z202,3,3", "Z162,3,4", "Z122,3,5", "Z82,3,6", "Z42,3,7", "Z2,3,8")

            Case 3, 4

                comtext = Choose(channel, "317,2,291,19", "282,2,256,19", "247,2,221,19", "212,2,186,19", "177,2,151,19", "142,2,116,19", "107,2,81,19", "72,2,46,19")

                comtext2 = Choose(channel, "Z285,3,1", "Z250,3,2", "Z215,3,3", "Z180,3,4", "Z145,3,5", "Z110,3,6", "Z75,3,7", "Z40,3,8")

        End Select

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F14,3" & vbCr, 0)

        If inverse = True Then

            RS232Remotes.FillComQueue("E" + comtext + vbCr, 0)
            RS232Remotes.FillComQueue("M2" & vbCr, 0)

        Else

            RS232Remotes.FillComQueue("L" + comtext + vbCr, 0)
            RS232Remotes.FillComQueue("M1" & vbCr, 0)

        End If

        RS232Remotes.FillComQueue(comtext2 + vbCr, 0)

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F12,3" & vbCr, 0)
        RS232Remotes.FillComQueue("M4" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710InvertSoundNumber")

    End Sub

    ''' <summary>
    ''' Updates the progress bar of channels 1 to 8 from FENNEVIA's position and length, and only in
    ''' layouts 1 and 3. Each bar command is a three-number prefix from the table plus an end value.
    ''' An L command ending at 235 is queued first, then an E command ending at the computed
    ''' segment. There is no EA9710Found check, and errors leave through the handler without a
    ''' report.
    ''' </summary>
    Public Sub EA9710DrawProgressBar(channel As Short)

        Dim pos As Integer = 0
        Dim length As Integer = 0
        Dim ratio As Single = 0
        Dim segment As Integer = 0
        Dim comtext As String = ""

        On Error GoTo ErrorHandler

        If EA9710ActiveScreen > 1 Then Exit Sub
        If channel > 8 Then Exit Sub

        Select Case EA9710ScreenLayout

            Case 1 : comtext = Choose(channel, "291,25,286,", "251,25,246,", "211,25,206,", "171,25,166,", "131,25,126,", "91,25,86,", "51,25,46,", "11,25,6,")
            Case 2, 4 : Exit Sub
            Case 3 : comtext = Choose(channel, "297,25,293,", "262,25,258,", "227,25,223,", "192,25,188,", "157,25,153,", "122,25,118,", "87,25,83,", "52,25,48,")

        End Select

        ' Both values are in milliseconds, and only their ratio is used.
        pos = FENNEVIA.ADJS_GetPlaybackPositionMSec(channel)
        length = FENNEVIA.ADJS_GetSoundLengthMSec(channel)

        ' A position of 0 or less draws nothing and keeps the cached segment, which also keeps
        ' length / pos from dividing by zero.
        If pos > 0 Then

            ' The segment is 25 plus 210 scaled by pos / length. With length 120000 and pos 30000,
            ' ratio is 4 and segment is 25 + 52.5, which is stored as 78 because the conversion to
            ' Integer rounds halves to even. At pos equal to length it reaches 235, the end value
            ' of the L command. A length of 0 makes the quotient infinite, and the Integer
            ' conversion then raises an error that the handler ends silently.
            ratio = length / pos
            segment = 25 + 210 / ratio

            ' The cache comparison means a steady position queues nothing. The cache is written on
            ' every pass where pos is positive.
            If segment <> EA9710RecentSegmentSize(channel) Then

                RS232Remotes.FillComQueue("L" + comtext + "235" + vbCr, 0)
                RS232Remotes.FillComQueue("E" + comtext + CStr(segment) + vbCr, 0)

            End If

            EA9710RecentSegmentSize(channel) = segment

        End If

        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Queues only the full-length L command, with the same prefix table and layouts as
    ''' EA9710DrawProgressBar. It leaves EA9710RecentSegmentSize unchanged, so the next draw queues
    ''' a bar only if its segment differs from the value cached before the reset.
    ''' </summary>
    Public Sub EA9710ResetProgressBar(channel As Short)

        Dim comtext As String = ""

        On Error GoTo ErrorHandler

        If EA9710ActiveScreen > 1 Then Exit Sub
        If channel > 8 Then Exit Sub

        Select Case EA9710ScreenLayout

            Case 1 : comtext = Choose(channel, "291,25,286,", "251,25,246,", "211,25,206,", "171,25,166,", "131,25,126,", "91,25,86,", "51,25,46,", "11,25,6,")
            Case 2, 4 : Exit Sub
            Case 3 : comtext = Choose(channel, "297,25,293,", "262,25,258,", "227,25,223,", "192,25,188,", "157,25,153,", "122,25,118,", "87,25,83,", "52,25,48,")

        End Select

        RS232Remotes.FillComQueue("L" + comtext + "235" + vbCr, 0)

        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Moves the tracked contrast to the requested level. A request exactly one above or below
    ''' sends a single P or M command. Anything else sends the Z command, which the code counts as
    ''' level 5, and then steps from there. From 5, a request of 8 sends Z and three P commands (i =
    ''' 6, 7, 8), and a request of 2 sends Z and three M commands (i = 2, 3, 4).
    ''' </summary>
    Public Sub EA9710SetContrast(contrast As Integer)

        ' The one-step checks run before the range test, so from 10 a request of 11 still sends a
        ' P and stores 11. Requests outside 0 to 10 that are not one step away match no case and
        ' change nothing.
        If contrast = EA9710DisplayContrast + 1 Then

            RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "P" & vbCr, 0)
            EA9710DisplayContrast += 1

        ElseIf contrast = EA9710DisplayContrast - 1 Then

            RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "M" & vbCr, 0)
            EA9710DisplayContrast -= 1

        Else

            Select Case contrast

                Case 6 To 10

                    RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Z" & vbCr, 0)
                    EA9710DisplayContrast = 5

                    For i = 6 To contrast

                        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "P" & vbCr, 0)
                        EA9710DisplayContrast += 1

                    Next

                Case 0 To 4

                    RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Z" & vbCr, 0)
                    EA9710DisplayContrast = 5

                    For i = contrast To 4

                        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "M" & vbCr, 0)
                        EA9710DisplayContrast -= 1

                    Next

                Case 5

                    EA9710DisplayContrast = 5
                    RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "Z" & vbCr, 0)

            End Select

        End If

    End Sub

#End Region

#Region "Redraw Screens"

    ''' <summary>
    ''' Rebuilds screen 1 in a fixed order: clear, frames and numbers, then a name and time per
    ''' channel, highlights for playing channels, the selection frame, and finally the preset
    ''' header, option texts and preset list. EA9710ActiveScreen is set to 1 first because the name,
    ''' time, list and single-option routines return on any other screen.
    ''' </summary>
    Public Sub EA9710RedrawScreen()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim stime As String = ""

        EA9710ActiveScreen = 1

        EA9710ClearScreen()
        EA9710DrawSoundFrames()
        EA9710DrawSoundNumbers()

        Dim sname As String

        Dim i As Int16

        For i = 1 To 8

            ' When Preset_TempBuffer(i) is True, the name comes from the channel's file list at
            ' PathlistIndex and the time shows "--:--" instead of a length.
            If Preset_TempBuffer(i) = True Then

                sname = Preset_TempBuffer.ChannelFileList_FilePath(i, Preset_TempBuffer.PathlistIndex(i))

                EA9710DrawSoundName(sname, i)
                EA9710DrawSoundTime("--:--", i)

            Else

                ' Otherwise the loaded file decides. An empty name blanks both fields. A loaded
                ' sound shows its name and FENNEVIA's short length string. A file name whose sound
                ' is not loaded shows the load error text with "--:--".
                sname = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(i), False)
                stime = FENNEVIA.ADJS_GetSoundLengthStringShort(i)

                If sname = "" Then

                    EA9710DrawSoundName("", i)
                    EA9710DrawSoundTime("     ", i)

                Else

                    If FENNEVIA.ADJS_SoundIsLoaded(i) = True Then

                        EA9710DrawSoundName(sname, i)
                        EA9710DrawSoundTime(stime, i)

                    Else

                        EA9710DrawSoundName("*FILE LOAD ERROR*", i)
                        EA9710DrawSoundTime("--:--", i)

                    End If

                End If

            End If

            ' Playing channels get their number highlighted after their texts, whichever branch
            ' ran.
            If FENNEVIA.ADJS_ChannelIsPlaying(i) = True Then EA9710InvertSoundNumber(i, True)

        Next

        ' Only 1 to 8 are frames here. A selection of 9 or more, left from the hotkey screen,
        ' draws no frame and leaves EA9710PreviousSelectionFrame unchanged.
        If EA9710SelectedSound > 0 And EA9710SelectedSound < 9 Then

            EA9710DrawSoundSelectionFrame(EA9710SelectedSound, False)
            EA9710PreviousSelectionFrame = EA9710SelectedSound

        End If

        ' These run last. The preset frame and list draw only in layouts 3 and 4. The option texts
        ' reach the display only in layouts 2 and 4, through EA9710DrawSoundOptions.
        EA9710DrawPresetFrame()

        EA9710SetSoundOptions()

        EA9710DrawPresetList()

        Exit Sub

ErrorHandler:
        ReportError("EA9710RedrawScreen")

    End Sub

    ''' <summary>
    ''' Shows three rows of MainForm.lstPresets around its SelectedIndex: the row before, the
    ''' selected row after a "&gt;" marker, and the row after. Each row is fitted to exactly 28
    ''' characters, and names longer than 28 are cut to 27 plus "~". A missing neighbour at either
    ''' end is sent as blanks.
    ''' </summary>
    Public Sub EA9710DrawPresetList()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen <> 1 Then Exit Sub

        Dim Index As Integer = MainForm.lstPresets.SelectedIndex

        Dim Max As Integer = MainForm.lstPresets.Items.Count

        Dim comtext(3) As String
        Dim presetname(3) As String

        If (Index - 1) >= 0 Then presetname(1) = MainForm.lstPresets.Items(Index - 1).ToString
        ' With no selection SelectedIndex is -1, and reading Items(-1) raises an error that the
        ' handler reports, so nothing is drawn.
        presetname(2) = MainForm.lstPresets.Items(Index).ToString
        If (Index + 1) < Max Then presetname(3) = MainForm.lstPresets.Items(Index + 1).ToString

        comtext(1) = Space(28)
        comtext(2) = Space(28)
        comtext(3) = Space(28)

        If Len(presetname(1)) <= 28 Then comtext(1) = LSet(presetname(1), 28)
        If Len(presetname(2)) <= 28 Then comtext(2) = LSet(presetname(2), 28)
        If Len(presetname(3)) <= 28 Then comtext(3) = LSet(presetname(3), 28)

        If Len(presetname(1)) > 28 Then comtext(1) = LSet(presetname(1), 27) & "~"
        If Len(presetname(2)) > 28 Then comtext(2) = LSet(presetname(2), 27) & "~"
        If Len(presetname(3)) > 28 Then comtext(3) = LSet(presetname(3), 27) & "~"

        ' Conversion runs after padding, which keeps the 28-character width because each
        ' replacement is a single character.
        For i = 1 To 3

            comtext(i) = EA9710ConvertCharacters(comtext(i))

        Next

        ' Layouts 1 and 2 compute the rows but queue nothing.
        Select Case EA9710ScreenLayout

            Case 1, 2

            Case 3, 4

                RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
                RS232Remotes.FillComQueue("Z" & "22,9," + comtext(1) + vbCr, 0)
                RS232Remotes.FillComQueue("Z" & "12,1,>" + comtext(2) + vbCr, 0)
                RS232Remotes.FillComQueue("Z" & "2,9," + comtext(3) + vbCr, 0)
                RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawPresetList")

    End Sub

    ''' <summary>
    ''' Builds a 24-character string per channel from six four-character slots in a fixed order:
    ''' RST, LOP, PSE, HLD, JMP and AUT, each followed by a space, or four spaces when the option is
    ''' off. The string goes to EA9710DrawSoundOptions. A channel with only Loop set gets four
    ''' spaces, "LOP ", and then sixteen spaces.
    ''' </summary>
    Public Sub EA9710SetSoundOptions()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim comtext As String = ""

        ' The F setting is switched once around all eight channels instead of once per channel.
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        For i = 1 To 8

            comtext = ""

            If Preset_TempBuffer.Restart(i) = True Then

                comtext = "RST "

            Else : comtext = "    "

            End If

            If Preset_TempBuffer.Looped(i) = True Then

                comtext = comtext & "LOP "

            Else : comtext = comtext & "    "

            End If

            If Preset_TempBuffer.Pause(i) = True Then

                comtext = comtext & "PSE "

            Else : comtext = comtext & "    "

            End If


            If Preset_TempBuffer.Hold(i) = True Then

                comtext = comtext & "HLD "

            Else : comtext = comtext & "    "

            End If


            If Preset_TempBuffer.Jump(i) = True Then

                comtext = comtext & "JMP "

            Else : comtext = comtext & "    "

            End If


            If Preset_TempBuffer.Auto(i) = True Then

                comtext = comtext & "AUT "

            Else : comtext = comtext & "    "

            End If

            EA9710DrawSoundOptions(i, comtext)

        Next

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710GetSoundOptions")

    End Sub

    ''' <summary>
    ''' Redraws one option label of one channel without rebuilding the whole string. soundoption
    ''' selects the flag and a ypos from 24 to 184 in steps of 32, in the same order as the slots of
    ''' EA9710SetSoundOptions. The label is three characters, or three spaces when the flag is off.
    ''' An unrecognised soundoption leaves ypos empty and sends three spaces.
    ''' </summary>
    Public Sub EA9710SetSingleSoundOption(channel As Short, soundoption As String)

        On Error GoTo ErrorHandler

        Dim comtext As String = "   "
        Dim framepos As String = ""
        Dim ypos As String = ""

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen <> 1 Then Exit Sub
        If channel > 8 Then Exit Sub

        Select Case soundoption

            Case "Restart"

                ypos = "24"
                If Preset_TempBuffer.Restart(channel) = True Then comtext = "RST"

            Case "Loop"

                ypos = "56"
                If Preset_TempBuffer.Looped(channel) = True Then comtext = "LOP"

            Case "Pause"

                ypos = "88"
                If Preset_TempBuffer.Pause(channel) = True Then comtext = "PSE"

            Case "Hold"

                ypos = "120"
                If Preset_TempBuffer.Hold(channel) = True Then comtext = "HLD"

            Case "Jump"

                ypos = "152"
                If Preset_TempBuffer.Jump(channel) = True Then comtext = "JMP"

            Case "Auto"

                ypos = "184"
                If Preset_TempBuffer.Auto(channel) = True Then comtext = "AUT"

        End Select

        ' Only layouts 2 and 4 show option texts, with the same x values as
        ' EA9710DrawSoundOptions; other layouts return.
        Select Case EA9710ScreenLayout

            Case 2
                framepos = Choose(channel, "Z285," + ypos + ",", _
                                   "Z245," + ypos + ",", _
                                   "Z205," + ypos + ",", _
                                   "Z165," + ypos + ",", _
                                   "Z125," + ypos + ",", _
                                   "Z85," + ypos + ",", _
                                   "Z45," + ypos + ",", _
                                   "Z5," + ypos + ",")

            Case 4
                framepos = Choose(channel, "Z292," + ypos + ",", _
                                   "Z257," + ypos + ",", _
                                   "Z222," + ypos + ",", _
                                   "Z187," + ypos + ",", _
                                   "Z152," + ypos + ",", _
                                   "Z117," + ypos + ",", _
                                   "Z82," + ypos + ",", _
                                   "Z47," + ypos + ",")
            Case Else : Exit Sub

        End Select

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
        RS232Remotes.FillComQueue(framepos + comtext + vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710GetSoundOptions")

    End Sub

    ''' <summary>
    ''' Puts the channel's position in front of soptions for layouts 2 and 4 and queues it. Layouts
    ''' 1 and 3 return. A layout outside 1 to 4 matches no case and queues soptions without any
    ''' position.
    ''' </summary>
    Public Sub EA9710DrawSoundOptions(snumber As Integer, soptions As String)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If snumber > 8 Then Exit Sub

        Select Case EA9710ScreenLayout

            Case 1 : Exit Sub

            Case 2
                soptions = Choose(snumber, "Z285,24,", _
                                               "Z245,24,", _
                                               "Z205,24,", _
                                               "Z165,24,", _
                                               "Z125,24,", _
                                               "Z85,24,", _
                                               "Z45,24,", _
                                               "Z5,24,") + soptions

            Case 3 : Exit Sub
            Case 4

                soptions = Choose(snumber, "Z292,24,", _
                                           "Z257,24,", _
                                           "Z222,24,", _
                                           "Z187,24,", _
                                           "Z152,24,", _
                                           "Z117,24,", _
                                           "Z82,24,", _
                                           "Z47,24,") + soptions
        End Select

        RS232Remotes.FillComQueue(soptions + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundOptions")

    End Sub

    ''' <summary>
    ''' Rebuilds screen 7: the grid, then for each of the 32 cells a name, a function label or an
    ''' error text, then highlights for playing channels and the selection frame. The whole sequence
    ''' sits between J1 and J0, with R1 just before J0. EA9710ActiveScreen is set to 7 first because
    ''' the name, function and number routines return on any other screen.
    ''' </summary>
    Public Sub EA9710RedrawHotkeyScreen()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        EA9710ActiveScreen = 7

        RS232Remotes.FillComQueue("J1" & vbCr, 0)

        EA9710ClearScreen()

        EA9710DrawHotkeyCells()

        Dim sname As String

        Dim i As Int16

        For i = 1 To 32

            ' Unlike EA9710RedrawScreen, playing channels are highlighted only in the Else branch.
            ' A cell for which Preset_TempBuffer(i) is True is therefore never highlighted here.
            If Preset_TempBuffer(i) = True Then

                sname = Preset_TempBuffer.ChannelFileList_FilePath(i, Preset_TempBuffer.PathlistIndex(i))

                EA9710DrawHotkeyName(sname, i)

            Else

                sname = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(i), False)

                ' The test is on the stored file text, not on the extracted name. Only the exact
                ' text "-" turns the cell into its key's function label.
                If Preset_TempBuffer.LoadedSoundFile(i) = "-" Then

                    EA9710DrawHotkeyFunction(i)

                Else

                    If FENNEVIA.ADJS_SoundIsLoaded(i) = True Then

                        EA9710DrawHotkeyName(sname, i)

                    Else

                        EA9710DrawHotkeyName("FILE ERROR!", i)

                    End If

                End If

                If FENNEVIA.ADJS_ChannelIsPlaying(i) = True Then EA9710InvertHotkeyNumber(i, True)

            End If

        Next


        ' Any selection from 1 to 32 gets its frame back; 0 draws nothing.
        If EA9710SelectedSound > 0 Then

            EA9710DrawHotkeySelectionFrame(EA9710SelectedSound, False)
            EA9710PreviousSelectionFrame = EA9710SelectedSound

        End If


        RS232Remotes.FillComQueue("R1" & vbCr, 0)
        RS232Remotes.FillComQueue("J0" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710RedrawHotkeyScreen")

    End Sub

    ''' <summary>
    ''' Queues three horizontal G lines, then walks xpos from 300 down to 0 in steps of 20, which
    ''' gives sixteen columns. Each column gets a vertical G line and two labels: i from 1 to 16 for
    ''' the first row and x from 17 to 32 for the second. Column n uses xpos = 320 - 20n, so cell 5
    ''' has xpos 220 and labels at 222, matching the Z222 entries of the hotkey tables.
    ''' </summary>
    Public Sub EA9710DrawHotkeyCells()

        On Error GoTo ErrorHandler

        Dim xpos As Integer
        Dim i, x As Integer

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        RS232Remotes.FillComQueue("G" & "0,18,319,18" & vbCr, 0)
        RS232Remotes.FillComQueue("G" & "0,119,319,119" & vbCr, 0)
        RS232Remotes.FillComQueue("G" & "0,138,319,138" & vbCr, 0)

        i = 1
        x = 17

        For xpos = 300 To 0 Step -20

            RS232Remotes.FillComQueue("G" & CStr(xpos) & ",0," & CStr(xpos) & ",239" + vbCr, 0)

            ' One-digit labels use 5 as their second value and two-digit labels use 1.
            ' EA9710InvertHotkeyNumber repeats this split (Z142,5,9 and then Z122,1,10), so its
            ' strings match these.
            If i < 10 Then

                RS232Remotes.FillComQueue("Z" & CStr(xpos + 2) & ",5," & CStr(i) + vbCr, 0)

            Else

                RS232Remotes.FillComQueue("Z" & CStr(xpos + 2) & ",1," & CStr(i) + vbCr, 0)

            End If

            RS232Remotes.FillComQueue("Z" & CStr(xpos + 2) & ",121," & CStr(x) + vbCr, 0)

            i += 1
            x += 1

        Next

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawHotkeyCells")

    End Sub

    ''' <summary>
    ''' Writes the function label of a cell that holds no sound. Every label is 12 characters, the
    ''' width EA9710DrawHotkeyName fits names to, and cells 1 to 16 get 12 spaces. For cells 17 to
    ''' 32 the cell's L command and F11,3 go out first, so the L0,0,0,0 entries for cells 1 to 16
    ''' are never sent.
    ''' </summary>
    Public Sub EA9710DrawHotkeyFunction(snumber As Integer)

        On Error GoTo ErrorHandler

        Dim framepos As String
        Dim command As String
        Dim func As String = ""

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen <> 7 Then Exit Sub

        Select Case snumber

            Case 1 To 16 : func = "            "
            Case 17 : func = "[ PRESET - ]"
            Case 18 : func = "[ PAUSE ]   "
            Case 19 : func = "[ RLB ]     "
            Case 20 : func = "[ REPEAT ]  "
            Case 21 : func = "[ MENU ]    "
            Case 22 : func = "[ - ]       "
            Case 23 : func = "[ <-- ]     "
            Case 24 : func = "[ UP ]      "
            Case 25 : func = "[ PRESET + ]"
            Case 26 : func = "[ CONTINUE ]"
            Case 27 : func = "[ RLF ]     "
            Case 28 : func = "[ STOP ALL ]"
            Case 29 : func = "[ ENTER ]   "
            Case 30 : func = "[ + ]       "
            Case 31 : func = "[ --> ]     "
            Case 32 : func = "[ DOWN ]    "

        End Select

        ' The second-row positions here are 4 higher than in EA9710DrawHotkeyName (Z306,141
        ' against Z302,141), while the first row matches it.
        framepos = Choose(snumber, "Z302,21,", "Z282,21,", "Z262,21,", "Z242,21,", _
                                         "Z222,21,", "Z202,21,", "Z182,21,", "Z162,21,", _
                                         "Z142,21,", "Z122,21,", "Z102,21,", "Z82,21,", _
                                         "Z62,21,", "Z42,21,", "Z22,21,", "Z2,21,", _
                                         "Z306,141,", "Z286,141,", "Z266,141,", "Z246,141,", _
                                         "Z226,141,", "Z206,141,", "Z186,141,", "Z166,141,", _
                                         "Z146,141,", "Z126,141,", "Z106,141,", "Z86,141,", _
                                         "Z66,141,", "Z46,141,", "Z26,141,", "Z6,141,")
        command = Choose(snumber, "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", _
                                              "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", _
                                              "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", _
                                              "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", "L0,0,0,0", _
                                              "L301,139,319,239", "L281,139,299,239", "L261,139,279,239", "L241,139,259,239", _
                                              "L221,139,239,239", "L201,139,219,239", "L181,139,199,239", "L161,139,179,239", _
                                              "L141,139,159,239", "L121,139,139,239", "L101,139,119,239", "L81,139,99,239", _
                                              "L61,139,79,239", "L41,139,59,239", "L21,139,39,239", "L1,139,19,239")

        If snumber > 16 Then

            RS232Remotes.FillComQueue(command + vbCr, 0)
            RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        End If

        RS232Remotes.FillComQueue(framepos + func + vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawHotkeyFunction")

    End Sub

    ''' <summary>
    ''' Fits a converted name to exactly 12 characters for one hotkey cell. Shorter names are
    ''' padded, names of exactly 12 are kept, and longer ones are cut to 11 plus "~".
    ''' "Thunderstorm1" (13 characters) becomes "Thunderstor~". Nothing is queued outside screen 7.
    ''' </summary>
    Public Sub EA9710DrawHotkeyName(sname As String, snumber As Integer)

        On Error GoTo ErrorHandler

        Dim framepos As String
        Dim comtext As String = ""

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen <> 7 Then Exit Sub

        Dim tmpname As String = EA9710ConvertCharacters(sname)

        Select Case Len(tmpname)

            Case Is = 0

                comtext = Space(12)

            Case Is < 12

                comtext = Space(12)
                comtext = LSet(tmpname, 12)

            Case Is = 12

                comtext = tmpname

            Case Is > 12

                comtext = Left(tmpname, 11) & "~"

        End Select

        framepos = Choose(snumber, "Z302,21,", "Z282,21,", "Z262,21,", "Z242,21,", _
                                   "Z222,21,", "Z202,21,", "Z182,21,", "Z162,21,", _
                                   "Z142,21,", "Z122,21,", "Z102,21,", "Z82,21,", _
                                   "Z62,21,", "Z42,21,", "Z22,21,", "Z2,21,", _
                                   "Z302,141,", "Z282,141,", "Z262,141,", "Z242,141,", _
                                   "Z222,141,", "Z202,141,", "Z182,141,", "Z162,141,", _
                                   "Z142,141,", "Z122,141,", "Z102,141,", "Z82,141,", _
                                   "Z62,141,", "Z42,141,", "Z22,141,", "Z2,141,")

        RS232Remotes.FillComQueue(framepos + comtext + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawHotkeyName")

    End Sub

    ''' <summary>
    ''' Frames one hotkey cell with a K command from a 32-entry table. Cells 1 to 16 take the first
    ''' row and 17 to 32 the second, 20 apart. With clear True the command is wrapped in V2 and V1,
    ''' as in EA9710DrawSoundSelectionFrame but without its Q commands. A framenr of 0 leaves
    ''' comtext empty and sends only vbCr.
    ''' </summary>
    Public Sub EA9710DrawHotkeySelectionFrame(framenr As Integer, clear As Boolean)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim comtext As String = ""

        Select Case framenr
            Case 1 : comtext = "K301,19,319,118"
            Case 2 : comtext = "K281,19,299,118"
            Case 3 : comtext = "K261,19,279,118"
            Case 4 : comtext = "K241,19,259,118"
            Case 5 : comtext = "K221,19,239,118"
            Case 6 : comtext = "K201,19,219,118"
            Case 7 : comtext = "K181,19,199,118"
            Case 8 : comtext = "K161,19,179,118"
            Case 9 : comtext = "K141,19,159,118"
            Case 10 : comtext = "K121,19,139,118"
            Case 11 : comtext = "K101,19,119,118"
            Case 12 : comtext = "K81,19,99,118"
            Case 13 : comtext = "K61,19,79,118"
            Case 14 : comtext = "K41,19,59,118"
            Case 15 : comtext = "K21,19,39,118"
            Case 16 : comtext = "K1,19,19,118"
            Case 17 : comtext = "K301,139,319,239"
            Case 18 : comtext = "K281,139,299,239"
            Case 19 : comtext = "K261,139,279,239"
            Case 20 : comtext = "K241,139,259,239"
            Case 21 : comtext = "K221,139,239,239"
            Case 22 : comtext = "K201,139,219,239"
            Case 23 : comtext = "K181,139,199,239"
            Case 24 : comtext = "K161,139,179,239"
            Case 25 : comtext = "K141,139,159,239"
            Case 26 : comtext = "K121,139,139,239"
            Case 27 : comtext = "K101,139,119,239"
            Case 28 : comtext = "K81,139,99,239"
            Case 29 : comtext = "K61,139,79,239"
            Case 30 : comtext = "K41,139,59,239"
            Case 31 : comtext = "K21,139,39,239"
            Case 32 : comtext = "K1,139,19,239"
        End Select

        If clear = True Then
            RS232Remotes.FillComQueue("V2" & vbCr, 0)
        End If

        RS232Remotes.FillComQueue(comtext + vbCr, 0)

        If clear = True Then
            RS232Remotes.FillComQueue("V1" & vbCr, 0)
        End If

        Exit Sub

ErrorHandler:

        ReportError("EA9710DrawSoundSelectionFrame")

    End Sub

    ''' <summary>
    ''' Same scheme as EA9710InvertSoundNumber for the 32 hotkey cells: E and M2 when highlighted, L
    ''' and M1 when plain, then the number text and M4. No F commands are sent around it.
    ''' </summary>
    Public Sub EA9710InvertHotkeyNumber(channel As Short, inverse As Boolean)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub
        If EA9710ActiveScreen <> 7 Then Exit Sub

        Dim comtext As String
        Dim comtext2 As String

        comtext = Choose(channel, "302,1,318,16", "282,1,298,16", "262,1,278,16", "242,1,258,16", _
                                   "222,1,238,16", "202,1,218,16", "182,1,198,16", "162,1,178,16", _
                                   "142,1,158,16", "122,1,138,16", "102,1,118,16", "82,1,98,16", _
                                   "62,1,78,16", "42,1,58,16", "22,1,38,16", "02,1,18,16", _
                                   "302,121,318,136", "282,121,298,136", "262,121,278,136", "242,121,258,136", _
                                   "222,121,238,136", "202,121,218,136", "182,121,198,136", "162,121,178,136", _
                                   "142,121,158,136", "122,121,138,136", "102,121,118,136", "82,121,98,136", _
                                   "62,121,78,136", "42,121,58,136", "22,121,38,136", "02,121,18,136")

        comtext2 = Choose(channel, "Z302,5,1", "Z282,5,2", "Z262,5,3", "Z242,5,4", _
                                   "Z222,5,5", "Z202,5,6", "Z182,5,7", "Z162,5,8", _
                                   "Z142,5,9", "Z122,1,10", "Z102,1,11", "Z82,1,12", _
                                   "Z62,1,13", "Z42,1,14", "Z22,1,15", "Z2,1,16", _
                                   "Z302,121,17", "Z282,121,18", "Z262,121,19", "Z242,121,20", _
                                   "Z222,121,21", "Z202,121,22", "Z182,121,23", "Z162,121,24", _
                                   "Z142,121,25", "Z122,121,26", "Z102,121,27", "Z82,121,28", _
                                   "Z62,121,29", "Z42,121,30", "Z22,121,31", "Z2,121,32")

        If inverse = True Then

            RS232Remotes.FillComQueue("E" + comtext + vbCr, 0)
            RS232Remotes.FillComQueue("M2" & vbCr, 0)

        Else

            RS232Remotes.FillComQueue("L" + comtext + vbCr, 0)
            RS232Remotes.FillComQueue("M1" & vbCr, 0)

        End If

        RS232Remotes.FillComQueue(comtext2 + vbCr, 0)

        RS232Remotes.FillComQueue("M4" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710InvertHotkeyNumber")

    End Sub

    ''' <summary>
    ''' State 1 clears the bar and rewrites the name. State 2 takes the position from
    ''' FENNEVIA.ADJS_GetPlaybackPositionMSec, and state 3 uses secpos. Any other state leaves pos
    ''' at 0 and draws nothing.
    ''' </summary>
    Public Sub EA9710DrawHotkeyProgressBar(channel As Short, state As Integer, secpos As Long)

        If EA9710ActiveScreen <> 7 Then Exit Sub
        If channel > 32 Then Exit Sub

        Dim pos As Double
        Dim length As Double
        Dim ratio As Double
        Dim segment As Integer
        Dim comtext As String

        On Error GoTo ErrorHandler

        ' Each prefix ends before the last value, which the code appends: 117 or 237 to clear, or
        ' the computed segment to fill.
        comtext = Choose(channel, "302,20,318,", "282,20,298,", "262,20,278,", "242,20,258,", _
                                  "222,20,238,", "202,20,218,", "182,20,198,", "162,20,178,", _
                                  "142,20,158,", "122,20,138,", "102,20,118,", "82,20,98,", _
                                  "62,20,78,", "42,20,58,", "22,20,38,", "2,20,18,", _
                                  "302,140,318,", "282,140,298,", "262,140,278,", "242,140,258,", _
                                  "222,140,238,", "202,140,218,", "182,140,198,", "162,140,178,", _
                                  "142,140,158,", "122,140,138,", "102,140,118,", "82,140,98,", _
                                  "62,140,78,", "42,140,58,", "22,140,38,", "2,140,18,")

        ' The name is read before the state test because both the state 1 branch and a changed
        ' segment queue the L clear and then rewrite the name.
        Dim hotkeyname As String = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)

        If state = 1 Then

            Select Case channel
                Case 1 To 16

                    RS232Remotes.FillComQueue("L" + comtext + CStr(117) + vbCr, 0)

                Case 17 To 32

                    RS232Remotes.FillComQueue("L" + comtext + CStr(237) + vbCr, 0)

            End Select

            EA9710DrawHotkeyName(hotkeyname, channel)

            Exit Sub

        End If

        If state = 2 Then

            pos = FENNEVIA.ADJS_GetPlaybackPositionMSec(channel)

        End If

        If state = 3 Then pos = secpos

        length = FENNEVIA.ADJS_GetSoundLengthMSec(channel)

        ' As in EA9710DrawProgressBar, the segment is a start value plus 97 scaled by pos /
        ' length. First-row cells run from 20 to 117 and second-row cells from 140 to 237, the end
        ' values of the clear command. With length 60000 and pos 15000, ratio is 4 and a first-row
        ' cell gets 20 + 24.25, stored as 44. A length of 0 raises an error in the conversion, and
        ' the empty handler ends the call.
        If pos > 0 Then

            ratio = length / pos

            Select Case channel
                Case 1 To 16

                    segment = 20 + 97 / ratio

                Case 17 To 32

                    segment = 140 + 97 / ratio

            End Select


            If segment <> EA9710RecentSegmentSize(channel) Then

                Select Case channel
                    Case 1 To 16

                        RS232Remotes.FillComQueue("L" + comtext + CStr(117) + vbCr, 0)

                    Case 17 To 32

                        RS232Remotes.FillComQueue("L" + comtext + CStr(237) + vbCr, 0)

                End Select

                EA9710DrawHotkeyName(hotkeyname, channel)

                RS232Remotes.FillComQueue("I" + comtext + CStr(segment) + vbCr, 0)

            End If

            EA9710RecentSegmentSize(channel) = segment

        End If

        Exit Sub

ErrorHandler:

    End Sub

#End Region

#Region "Presets/Playlist Big Box"

    ''' <summary>
    ''' Sets screen 6 and draws two empty boxes with headers, first the recent playlists and then
    ''' the presets. EA9710ButtonLeftRight fills them right after with EA9710DrawPlayListBig and
    ''' EA9710DrawPresetListBig and highlights the active box.
    ''' </summary>
    Public Sub EA9710DrawPresetPlaylistBox()

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        EA9710ActiveScreen = 6

        EA9710ClearScreen()

        'Playlists Box
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)
        RS232Remotes.FillComQueue("N" & "310,5,201,235,2" & vbCr, 0)

        'Playlists Header
        RS232Remotes.FillComQueue("Z" & "307,15, Playlists " & vbCr, 0)

        'Presets Box and Header
        RS232Remotes.FillComQueue("N" & "187,5,6,235,2" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "184,15, Presets " & vbCr, 0)

        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Shows the five recent-playlist menu entries as eight rows with lindex on row 3 behind a
    ''' "&gt;" marker. Up to two earlier and five later entries fill the other rows, and rows with
    ''' no entry are sent as blanks.
    ''' </summary>
    Public Sub EA9710DrawPlayListBig(lindex As Integer)

        'Draws playlist info in a big text box for better exploration with the EA9710 clicker.

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim listlength As Integer
        Dim textboxes(8) As String
        Dim listentries(8) As String
        Dim x As Integer
        Dim ypos As Integer
        Dim playlists(4) As String


        ' listlength is fixed at 5 to match the five menu items read below. lindex must be 0 to 4,
        ' which EA9710ButtonPlusMinus keeps; any other value makes playlists(lindex) raise an
        ' error that the handler reports.
        listlength = 5

        playlists(0) = ExtractFilename(MainForm.mnuRecentPlaylist1.Text, False)
        playlists(1) = ExtractFilename(MainForm.mnuRecentPlaylist2.Text, False)
        playlists(2) = ExtractFilename(MainForm.mnuRecentPlaylist3.Text, False)
        playlists(3) = ExtractFilename(MainForm.mnuRecentPlaylist4.Text, False)
        playlists(4) = ExtractFilename(MainForm.mnuRecentPlaylist5.Text, False)

        For x = 0 To 4

            ' Empty menu texts become "-". A recent slot with no file therefore shows "-", while a
            ' row beyond the list stays blank.
            If playlists(x) = "" Then playlists(x) = "-"

        Next

        If lindex - 2 >= 0 Then listentries(1) = playlists(lindex - 2)
        If lindex - 1 >= 0 Then listentries(2) = playlists(lindex - 1)
        listentries(3) = playlists(lindex)
        If lindex + 1 < listlength Then listentries(4) = playlists(lindex + 1)
        If lindex + 2 < listlength Then listentries(5) = playlists(lindex + 2)
        If lindex + 3 < listlength Then listentries(6) = playlists(lindex + 3)
        If lindex + 4 < listlength Then listentries(7) = playlists(lindex + 4)
        If lindex + 5 < listlength Then listentries(8) = playlists(lindex + 5)

        For x = 1 To 8

            textboxes(x) = Space(27)

            ' Rows are fitted to 27 characters, and longer names are cut to 26 plus "~".
            If Len(listentries(x)) <= 27 Then

                textboxes(x) = LSet(listentries(x), 27)

            End If

            If Len(listentries(x)) > 27 Then

                textboxes(x) = LSet(listentries(x), 26) & "~"

            End If

            textboxes(x) = EA9710ConvertCharacters(textboxes(x))

        Next

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        ' Rows start at ypos 292 and drop by 12. Row 3 puts the ">" at 7 and its text at 16, one
        ' further than the 15 used by the other rows.
        ypos = 292

        For x = 1 To 8

            If x = 3 Then

                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 7 & ",>" & vbCr, 0)
                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 16 & "," + textboxes(x) + vbCr, 0)

            Else

                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 15 & "," + textboxes(x) + vbCr, 0)

            End If

            ypos -= 12

        Next

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawPlayListBig")

    End Sub

    ''' <summary>
    ''' Same scheme as EA9710DrawPlayListBig over MainForm.lstPresets, with 14 rows: two above the
    ''' index, the current one on row 3 and eleven below. lindex must be a valid item index. The -1
    ''' of a list without selection, copied in by EA9710ButtonLeftRight, raises an error that the
    ''' handler reports.
    ''' </summary>
    Public Sub EA9710DrawPresetListBig(lindex As Integer)

        On Error GoTo ErrorHandler

        If EA9710Found = False Then Exit Sub

        Dim listlength As Integer
        Dim textboxes(14) As String
        Dim listentries(14) As String
        Dim x As Integer
        Dim ypos As Long

        listlength = MainForm.lstPresets.Items.Count

        If lindex - 2 >= 0 Then listentries(1) = MainForm.lstPresets.Items(lindex - 2).ToString
        If lindex - 1 >= 0 Then listentries(2) = MainForm.lstPresets.Items(lindex - 1).ToString
        listentries(3) = MainForm.lstPresets.Items(lindex).ToString
        If lindex + 1 < listlength Then listentries(4) = MainForm.lstPresets.Items(lindex + 1).ToString
        If lindex + 2 < listlength Then listentries(5) = MainForm.lstPresets.Items(lindex + 2).ToString
        If lindex + 3 < listlength Then listentries(6) = MainForm.lstPresets.Items(lindex + 3).ToString
        If lindex + 4 < listlength Then listentries(7) = MainForm.lstPresets.Items(lindex + 4).ToString
        If lindex + 5 < listlength Then listentries(8) = MainForm.lstPresets.Items(lindex + 5).ToString
        If lindex + 6 < listlength Then listentries(9) = MainForm.lstPresets.Items(lindex + 6).ToString
        If lindex + 7 < listlength Then listentries(10) = MainForm.lstPresets.Items(lindex + 7).ToString
        If lindex + 8 < listlength Then listentries(11) = MainForm.lstPresets.Items(lindex + 8).ToString
        If lindex + 9 < listlength Then listentries(12) = MainForm.lstPresets.Items(lindex + 9).ToString
        If lindex + 10 < listlength Then listentries(13) = MainForm.lstPresets.Items(lindex + 10).ToString
        If lindex + 11 < listlength Then listentries(14) = MainForm.lstPresets.Items(lindex + 11).ToString

        For x = 1 To 14

            textboxes(x) = Space(27)

            If Len(listentries(x)) <= 27 Then

                textboxes(x) = LSet(listentries(x), 27)

            End If

            If Len(listentries(x)) > 27 Then

                textboxes(x) = LSet(listentries(x), 26) & "~"

            End If

            textboxes(x) = EA9710ConvertCharacters(textboxes(x))

        Next

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        ' Rows start at 169 and drop by 12. Every row, including row 3, puts its text at 16; row 3
        ' only adds the ">" at 7.
        ypos = 169

        For x = 1 To 14

            If x = 3 Then

                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 7 & ",>" & vbCr, 0)
                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 16 & "," + textboxes(x) + vbCr, 0)

            Else

                RS232Remotes.FillComQueue("Z" & CStr(ypos) & "," & 16 & "," + textboxes(x) + vbCr, 0)

            End If

            ypos -= 12

        Next

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSceneListBig")

    End Sub

    ''' <summary>
    ''' Highlights box 1 (playlists) or box 2 (presets) with a K command between V3 and V1.
    ''' EA9710ButtonUpDown sends the old choice first and then the new one. An optnr of 0, the
    ''' starting value, makes Choose return Nothing and sends only vbCr.
    ''' </summary>
    Public Sub EA9710InvertPlaylistMenuSelection(optnr As Integer)

        Dim comtext As String = Choose(optnr, "K266,15,278,232", _
                                              "K143,15,155,232")

        RS232Remotes.FillComQueue("V3" & vbCr, 0)
        RS232Remotes.FillComQueue(comtext + vbCr, 0)
        RS232Remotes.FillComQueue("V1" & vbCr, 0)

    End Sub

#End Region

#Region "Sound Setting Box"

    ''' <summary>
    ''' Draws the setting screen for one channel. With param_only False it clears the screen and
    ''' draws the boxes, the labels and the sound list's "&gt;" marker. With True it only refreshes
    ''' the channel caption, option values 2 to 14 and the sound list, which EA9710ButtonLeftRight
    ''' uses when stepping to another channel. EA9710ActiveScreen is set by the caller, not here.
    ''' </summary>
    Public Sub EA9710DrawSoundSettingBox(channel As Short, param_only As Boolean)

        On Error GoTo ErrorHandler

        If param_only = False Then

            EA9710ClearScreen()
            RS232Remotes.FillComQueue("N" & "315,20,296,220,2" & vbCr, 0)

        End If

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "298,85,Channel " & CStr(channel) & " " & vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        If param_only = False Then

            'Sound List
            RS232Remotes.FillComQueue("N" & "284,20,182,220,2" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "281,30, Sound List " & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "246,22,>" & vbCr, 0)

            'Options
            RS232Remotes.FillComQueue("N" & "170,20,6,220,2" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "167,30, Options " & vbCr, 0)
            ' The labels step down by 12 from 155 to 23. EA9710DrawSoundSettingOptions writes each
            ' value at the same height, and EA9710InvertSoundSettingOption highlights the band 2
            ' below each label.
            RS232Remotes.FillComQueue("Z" & "155,80, Restart" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "143,80, Loop" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "131,80, Pause" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "119,80, Play while hold" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "107,80, Jump to next" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "95,80, Autostart" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "83,80, ---" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "71,80, Play Group" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "59,80, Stop Group" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "47,80, Level" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "35,80, Pan" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "23,80, VariSpeed" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "11,33,Output:" & vbCr, 0)

        End If

        Dim i As Short

        ' The loop starts at 2 because option 1 is the sound list, drawn by the call after the
        ' loop. The numbers 2 to 14 are the row numbers of EA9710InvertSoundSettingOption and the
        ' cases of EA9710SoundOptionChange.
        For i = 2 To 14

            EA9710DrawSoundSettingOptions(i, channel)

        Next

        EA9710DrawSoundSettingSoundList(channel)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundSettingBox")

    End Sub

    ''' <summary>
    ''' Row 1 is the current sound-list entry and rows 2 to 14 the option labels from Restart down
    ''' to Output, 12 apart. Each K command is wrapped in V3 and V1. EA9710ButtonUpDown sends the
    ''' previous row and then the new row.
    ''' </summary>
    Public Sub EA9710InvertSoundSettingOption(optnr As Integer)

        Dim comtext As String = Choose(optnr, "K244,30,256,217", _
                                              "K153,30,165,217", _
                                              "K141,30,153,217", _
                                              "K129,30,141,217", _
                                              "K117,30,129,217", _
                                              "K105,30,117,217", _
                                              "K93,30,105,217", _
                                              "K81,30,93,217", _
                                              "K69,30,81,217", _
                                              "K57,30,69,217", _
                                              "K45,30,57,217", _
                                              "K33,30,45,217", _
                                              "K21,30,33,217", _
                                              "K9,30,21,217")

        RS232Remotes.FillComQueue("V3" & vbCr, 0)
        RS232Remotes.FillComQueue(comtext + vbCr, 0)
        RS232Remotes.FillComQueue("V1" & vbCr, 0)

    End Sub

    ''' <summary>
    ''' Shows eight entries of the channel's file list around PathlistIndex: two before, the current
    ''' one on row 3 beside the marker drawn by EA9710DrawSoundSettingBox, and five after. Each
    ''' entry is fitted to 23 characters and longer names are cut to 22 plus "~".
    ''' </summary>
    Public Sub EA9710DrawSoundSettingSoundList(channel As Short)

        On Error GoTo ErrorHandler

        Dim lindex As Integer
        Dim listlength As Integer
        Dim textboxes(8) As String
        Dim listentries(8) As String

        lindex = Preset_TempBuffer.PathlistIndex(channel)
        ' listlength bounds only the entries after the current one. The entries before it are
        ' bounded by index 0.
        listlength = Preset_TempBuffer.ChannelFileListCount(channel)

        If lindex - 2 >= 0 Then listentries(1) = EA9710GetSoundlistName(channel, lindex - 2)
        If lindex - 1 >= 0 Then listentries(2) = EA9710GetSoundlistName(channel, lindex - 1)
        listentries(3) = EA9710GetSoundlistName(channel, lindex)
        If lindex + 1 < listlength Then listentries(4) = EA9710GetSoundlistName(channel, lindex + 1)
        If lindex + 2 < listlength Then listentries(5) = EA9710GetSoundlistName(channel, lindex + 2)
        If lindex + 3 < listlength Then listentries(6) = EA9710GetSoundlistName(channel, lindex + 3)
        If lindex + 4 < listlength Then listentries(7) = EA9710GetSoundlistName(channel, lindex + 4)
        If lindex + 5 < listlength Then listentries(8) = EA9710GetSoundlistName(channel, lindex + 5)

        For x = 1 To 8

            textboxes(x) = Space(23)

            If Len(listentries(x)) <= 23 Then

                textboxes(x) = LSet(listentries(x), 23)

            End If

            If Len(listentries(x)) > 23 Then

                textboxes(x) = Left(listentries(x), 22) & "~"

            End If

            textboxes(x) = EA9710ConvertCharacters(textboxes(x))

        Next

        If textboxes(3) = "" Then Exit Sub

        RS232Remotes.FillComQueue("Z" & "270,33," + textboxes(1) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "258,33," + textboxes(2) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "246,33," + textboxes(3) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "234,33," + textboxes(4) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "222,33," + textboxes(5) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "210,33," + textboxes(6) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "198,33," + textboxes(7) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "186,33," + textboxes(8) + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundSettingSoundList")

    End Sub

    ''' <summary>
    ''' Returns just the file name of entry lindex in the channel's list. ExtractFilename gets False
    ''' as its second argument, as everywhere else in the module.
    ''' </summary>
    Public Function EA9710GetSoundlistName(channel As Short, lindex As Integer) As String

        Return ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, lindex), False)

    End Function

    ''' <summary>
    ''' 0 gives "C", negative values give "L" with the digits after the sign, and positive values
    ''' give "R" with the digits. For example, -25 becomes "L25" and 40 becomes "R40".
    ''' </summary>
    Public Function EA9710ConvertPanToString(pan As Integer) As String

        Select Case pan

            Case 0 : Return "C"
            Case Is < 0 : Return "L" & CStr(pan).Remove(0, 1)
            Case Is > 0 : Return "R" & CStr(pan)
            Case Else : Return ""

        End Select

    End Function

    ''' <summary>
    ''' Draws the value of one option row in the setting box. Flags 2 to 7 send Chr(8) when set and
    ''' a space when not. Row 8 always gets a space. Rows 9 and 10 print the group text, and rows 11
    ''' to 13 right-align a number in 4 or 3 characters with "dB" or "%" appended. Row 14 fits the
    ''' device's display name to 16 characters, and longer names are cut to 15 plus "~".
    ''' </summary>
    Public Sub EA9710DrawSoundSettingOptions(opt As Integer, channel As Short)

        On Error GoTo ErrorHandler

        Dim comtext As String

        Select Case opt

            Case 2

                If Preset_TempBuffer.Restart(channel) = True Then
                    RS232Remotes.FillComQueue("Z155,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z155,55, " & vbCr, 0)
                End If

            Case 3

                If Preset_TempBuffer.Looped(channel) = True Then
                    RS232Remotes.FillComQueue("Z143,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z143,55, " & vbCr, 0)
                End If

            Case 4

                If Preset_TempBuffer.Pause(channel) = True Then
                    RS232Remotes.FillComQueue("Z131,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z131,55, " & vbCr, 0)
                End If

            Case 5

                If Preset_TempBuffer.Hold(channel) = True Then
                    RS232Remotes.FillComQueue("Z119,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z119,55, " & vbCr, 0)
                End If

            Case 6

                If Preset_TempBuffer.Jump(channel) = True Then
                    RS232Remotes.FillComQueue("Z107,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z107,55, " & vbCr, 0)
                End If

            Case 7

                If Preset_TempBuffer.Auto(channel) = True Then
                    RS232Remotes.FillComQueue("Z95,55," & Chr(8) & vbCr, 0)
                Else
                    RS232Remotes.FillComQueue("Z95,55, " & vbCr, 0)
                End If

            Case 8

                RS232Remotes.FillComQueue("Z83,55, " & vbCr, 0)

            Case 9

                comtext = Preset_TempBuffer.PlayGroup(channel)
                RS232Remotes.FillComQueue("Z71,55," + comtext + vbCr, 0)

            Case 10

                comtext = Preset_TempBuffer.StopGroup(channel)
                RS232Remotes.FillComQueue("Z59,55," + comtext + vbCr, 0)

            Case 11

                comtext = Space(4)
                ' RSet right-aligns within 4 characters, so -6 becomes "  -6dB" and 12 becomes "
                ' 12dB". Every value sent has the same length.
                comtext = RSet(CStr(Preset_TempBuffer.Volume(channel)), 4) & "dB"
                RS232Remotes.FillComQueue("Z47,37," + comtext + vbCr, 0)

            Case 12

                comtext = Space(3)
                ' The pan text is right-aligned in 3 characters, so "C" becomes "  C" and "L25" is
                ' kept as it is.
                comtext = RSet(EA9710ConvertPanToString(Preset_TempBuffer.Pan(channel)), 3)
                RS232Remotes.FillComQueue("Z35,61," + comtext + vbCr, 0)

            Case 13

                comtext = Space(4)
                comtext = RSet(CStr(Preset_TempBuffer.Varispeed(channel)), 4) & "%"
                RS232Remotes.FillComQueue("Z23,45," + comtext + vbCr, 0)

            Case 14

                Dim devicename As String = ConvertDeviceNameToDisplayName(Preset_TempBuffer.SoundDeviceName(channel))

                comtext = Space(16)

                If devicename.Length > 16 Then
                    comtext = LSet(devicename, 15) & "~"
                Else
                    comtext = LSet(devicename, 16)
                End If

                RS232Remotes.FillComQueue("Z11,89," + comtext + vbCr, 0)

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawSoundSettingOptions")

    End Sub

    ''' <summary>
    ''' Applies one step of the highlighted option, then redraws what it affects. updown True means
    ''' up or on and False means down or off. Flags 2 to 7 are written to Audio, SfGridWrite and
    ''' T3_Interface in the same call. Options 11 to 14 act on SelectedChannel rather than on
    ''' channel, while the refresh reads channel, so the two must name the same channel; the callers
    ''' pass EA9710SelectedSound, which the navigation handlers also hand to SelectChannel.
    ''' </summary>
    Public Sub EA9710SoundOptionChange(opt As Integer, channel As Short, updown As Boolean)

        On Error GoTo ErrorHandler

        Dim i As Integer
        Dim comtext As String

        Select Case opt

            ' Option 1 moves through the channel's sound chain and then calls
            ' SoundList.SetVisibleEntry.
            Case 1

                If updown = False Then
                    Audio.JumpToPrevious_Chain(channel)
                    SoundList.SetVisibleEntry()
                Else
                    Audio.JumpToNext_Chain(channel)
                    SoundList.SetVisibleEntry()
                End If

            Case 2

                If updown = False Then
                    Audio.SetRestart(channel, False)
                    SfGridWrite.Set_Restart(channel, False)
                    T3_Interface.T3_Set_Restart(channel, False)
                Else
                    Audio.SetRestart(channel, True)
                    SfGridWrite.Set_Restart(channel, True)
                    T3_Interface.T3_Set_Restart(channel, True)
                End If

            Case 3

                If updown = False Then
                    Audio.SetLoop(channel, False)
                    SfGridWrite.Set_Loop(channel, False)
                    T3_Interface.T3_Set_Loop(channel, False)
                Else
                    Audio.SetLoop(channel, True)
                    SfGridWrite.Set_Loop(channel, True)
                    T3_Interface.T3_Set_Loop(channel, True)
                End If

            Case 4

                If updown = False Then
                    Audio.SetPause(channel, False)
                    SfGridWrite.Set_Pause(channel, False)
                    T3_Interface.T3_Set_Pause(channel, False)
                Else
                    Audio.SetPause(channel, True)
                    SfGridWrite.Set_Pause(channel, True)
                    T3_Interface.T3_Set_Pause(channel, True)
                End If

            Case 5

                If updown = False Then
                    Audio.SetHold(channel, False)
                    SfGridWrite.Set_Hold(channel, False)
                    T3_Interface.T3_Set_Hold(channel, False)
                Else
                    Audio.SetHold(channel, True)
                    SfGridWrite.Set_Hold(channel, True)
                    T3_Interface.T3_Set_Hold(channel, True)
                End If

            Case 6

                If updown = False Then
                    Audio.SetJump(channel, False)
                    SfGridWrite.Set_Jump(channel, False)
                    T3_Interface.T3_Set_Jump(channel, False)
                Else
                    Audio.SetJump(channel, True)
                    SfGridWrite.Set_Jump(channel, True)
                    T3_Interface.T3_Set_Jump(channel, True)
                End If

            Case 7

                If updown = False Then
                    Audio.SetAuto(channel, False)
                    SfGridWrite.Set_Auto(channel, False)
                    T3_Interface.T3_Set_Autostart(channel, False)
                Else
                    Audio.SetAuto(channel, True)
                    SfGridWrite.Set_Auto(channel, True)
                    T3_Interface.T3_Set_Autostart(channel, True)
                End If

            Case 8

            Case 9

                If updown = False Then

                    ' Going down, the play group runs "-" to 8, then 8 to 1, then 1 to "-". From 3
                    ' it becomes 2, and from 1 it becomes "-". A non-numeric group other than "-"
                    ' makes CInt raise an error that the handler reports.
                    Select Case Preset_TempBuffer.PlayGroup(channel)
                        Case "-"
                            Audio.SetPlayGroup(channel, "8", True)
                            SfGridWrite.Set_PlayGroup(channel, "8")
                            T3_Interface.T3_Set_PlayGroup(channel, "8")
                        Case Else
                            If CInt(Preset_TempBuffer.PlayGroup(channel)) > 1 Then
                                ' SfGridWrite and T3_Interface receive the value read back from
                                ' Preset_TempBuffer after Audio.SetPlayGroup. That only carries
                                ' the new group if Audio has already stored it, so this order must
                                ' be kept.
                                Audio.SetPlayGroup(channel, CStr(CInt(Preset_TempBuffer.PlayGroup(channel)) - 1), False)
                                SfGridWrite.Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                                T3_Interface.T3_Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                            ElseIf Preset_TempBuffer.PlayGroup(channel) = "1" Then
                                Audio.SetPlayGroup(channel, "-", True)
                                SfGridWrite.Set_PlayGroup(channel, "-")
                                T3_Interface.T3_Set_PlayGroup(channel, "-")
                            End If
                    End Select

                Else

                    ' Going up, the order is "-" to 1, then 1 to 8, then 8 to "-".
                    Select Case Preset_TempBuffer.PlayGroup(channel)
                        Case "-"
                            Audio.SetPlayGroup(channel, "1", True)
                            SfGridWrite.Set_PlayGroup(channel, "1")
                            T3_Interface.T3_Set_PlayGroup(channel, "1")
                        Case Else
                            If CInt(Preset_TempBuffer.PlayGroup(channel)) < 8 Then
                                Audio.SetPlayGroup(channel, CStr(CInt(Preset_TempBuffer.PlayGroup(channel)) + 1), False)
                                SfGridWrite.Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                                T3_Interface.T3_Set_PlayGroup(channel, Preset_TempBuffer.PlayGroup(channel))
                            ElseIf Preset_TempBuffer.PlayGroup(channel) = "8" Then
                                Audio.SetPlayGroup(channel, "-", True)
                                SfGridWrite.Set_PlayGroup(channel, "-")
                                T3_Interface.T3_Set_PlayGroup(channel, "-")
                            End If
                    End Select

                End If

            Case 10

                ' Stop groups cycle exactly like play groups. The same read-back after
                ' Audio.SetStopGroup applies.
                If updown = False Then

                    Select Case Preset_TempBuffer.StopGroup(channel)
                        Case "-"
                            Audio.SetStopGroup(channel, "8", True)
                            SfGridWrite.Set_StopGroup(channel, "8")
                            T3_Interface.T3_Set_StopGroup(channel, "8")
                        Case Else
                            If CInt(Preset_TempBuffer.StopGroup(channel)) > 1 Then
                                Audio.SetStopGroup(channel, CStr(CInt(Preset_TempBuffer.StopGroup(channel)) - 1), False)
                                SfGridWrite.Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                                T3_Interface.T3_Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                            ElseIf Preset_TempBuffer.StopGroup(channel) = "1" Then
                                Audio.SetStopGroup(channel, "-", True)
                                SfGridWrite.Set_StopGroup(channel, "-")
                                T3_Interface.T3_Set_StopGroup(channel, "-")
                            End If
                    End Select

                Else

                    Select Case Preset_TempBuffer.StopGroup(channel)
                        Case "-"
                            Audio.SetStopGroup(channel, "1", True)
                            SfGridWrite.Set_StopGroup(channel, "1")
                            T3_Interface.T3_Set_StopGroup(channel, "1")
                        Case Else
                            If CInt(Preset_TempBuffer.StopGroup(channel)) < 8 Then
                                Audio.SetStopGroup(channel, CStr(CInt(Preset_TempBuffer.StopGroup(channel)) + 1), False)
                                SfGridWrite.Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                                T3_Interface.T3_Set_StopGroup(channel, Preset_TempBuffer.StopGroup(channel))
                            ElseIf Preset_TempBuffer.StopGroup(channel) = "8" Then
                                Audio.SetStopGroup(channel, "-", True)
                                SfGridWrite.Set_StopGroup(channel, "-")
                                T3_Interface.T3_Set_StopGroup(channel, "-")
                            End If
                    End Select

                End If

            Case 11

                ' Volume steps by 1 per press and pan by 5. Varispeed and the output device step
                ' by whatever Audio uses by default.
                If updown = True Then Audio.Inc_Dec_Volume(SelectedChannel, True, 1)
                If updown = False Then Audio.Inc_Dec_Volume(SelectedChannel, False, 1)

            Case 12

                If updown = True Then Audio.Inc_Dec_Pan(SelectedChannel, True, 5)
                If updown = False Then Audio.Inc_Dec_Pan(SelectedChannel, False, 5)

            Case 13

                If updown = True Then Audio.Inc_Dec_Varispeed(SelectedChannel, True)
                If updown = False Then Audio.Inc_Dec_Varispeed(SelectedChannel, False)

            Case 14

                If updown = True Then Audio.Inc_Dec_OutputDevice(SelectedChannel, True)
                If updown = False Then Audio.Inc_Dec_OutputDevice(SelectedChannel, False)

        End Select

        'Refresh Display
        Select Case opt

            ' The refresh redraws all seven flag rows for any of options 2 to 8, and both group
            ' rows for option 9 or 10, rather than only the changed row. Options 11 to 14 repeat
            ' the drawing code of EA9710DrawSoundSettingOptions inline.
            Case 1

                EA9710DrawSoundSettingSoundList(channel)

            Case 2 To 8

                For i = 2 To 8
                    EA9710DrawSoundSettingOptions(i, channel)
                Next

            Case 9 To 10

                EA9710DrawSoundSettingOptions(9, channel)
                EA9710DrawSoundSettingOptions(10, channel)

            Case 11

                comtext = Space(4)
                comtext = RSet(CStr(Preset_TempBuffer.Volume(channel)), 4) & "dB"
                RS232Remotes.FillComQueue("Z47,37," + comtext + vbCr, 0)

            Case 12

                comtext = Space(3)
                comtext = RSet(EA9710ConvertPanToString(Preset_TempBuffer.Pan(channel)), 3)
                RS232Remotes.FillComQueue("Z35,61," + comtext + vbCr, 0)

            Case 13

                comtext = Space(4)
                comtext = RSet(CStr(Preset_TempBuffer.Varispeed(channel)), 4) & "%"
                RS232Remotes.FillComQueue("Z23,45," + comtext + vbCr, 0)

            Case 14

                Dim devicename As String = ConvertDeviceNameToDisplayName(Preset_TempBuffer.SoundDeviceName(channel))

                comtext = Space(16)

                If devicename.Length > 16 Then
                    comtext = LSet(devicename, 15) & "~"
                Else
                    comtext = LSet(devicename, 16)
                End If

                RS232Remotes.FillComQueue("Z11,89," + comtext + vbCr, 0)

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710SoundOptionChange")

    End Sub

#End Region

#Region "Keys"

    ''' <summary>
    ''' Handles one key number. Keys 1 to 8, and in hotkey mode keys 9 to 32 on loaded channels,
    ''' only set EA9710Key. The play and release calls happen when keynr 0 arrives and its loop
    ''' compares EA9710Key with EA9710KeyPressed. Keys 9 to 16 stop channels 1 to 8, 109 marks every
    ''' key as released, and the remaining numbers map to menu, navigation, preset and transport
    ''' actions.
    ''' </summary>
    Public Sub EA9710_KeyMessages(keynr As Short)

        On Error GoTo ErrorHandler

        Dim i As Integer = 0
        Dim channel As Short = 0

        If EA9710NoKeysAllowed = True Then Exit Sub
        ' Keys are dropped while a reject time is pending. EA9710ButtonPlusMinus sets 250 here
        ' when it scrolls the file list.
        If EA9710KeyRejectTime > 0 Then Exit Sub

        If EA9710HotkeyMode = True Then

            ' In hotkey mode, a key from 9 to 32 whose channel has a loaded sound is raised by 200
            ' so the Select treats it as a play key instead of a stop or function key. Key 12 on a
            ' loaded channel 12 becomes 212, is lowered back to 12 and sets EA9710Key(12).
            If keynr > 8 And keynr < 33 Then

                If FENNEVIA.ADJS_SoundIsLoaded(keynr) = True Then keynr += 200

            End If

        End If

        Select Case keynr

            Case 1 To 8

                EA9710Key(keynr) = True
                ' Pressing a channel's play key disarms its pending second stop.
                EA9710DoubleStopKey(keynr) = False

            Case 209 To 232

                keynr -= 200
                EA9710Key(keynr) = True
                EA9710DoubleStopKey(keynr) = False

            Case 9 To 16

                ' Key 9 stops channel 1 and key 16 stops channel 8.
                channel = keynr - 8

                ' For a channel with the Pause option, the first stop press calls
                ' Audio.StopButtonPressed and arms EA9710DoubleStopKey. A second press while the
                ' channel is not playing rewinds it to 0, shows 00:00, resets the bar and disarms.
                ' A second press while it still plays exits and changes nothing.
                If Preset_TempBuffer.Pause(channel) = True Then

                    If EA9710DoubleStopKey(channel) = True Then

                        If FENNEVIA.ADJS_ChannelIsPlaying(channel) = False Then

                            FENNEVIA.ADJS_SetPlaybackPosition(channel, 0, 0)
                            EA9710DrawSoundTime("00:00", channel)
                            EA9710ResetProgressBar(channel)
                            EA9710DoubleStopKey(channel) = False

                        End If

                        Exit Sub

                    End If

                End If

                ' A stop is ignored while the channel's play key is still recorded as held in
                ' EA9710KeyPressed.
                If EA9710KeyPressed(channel) = False Then

                    Audio.StopButtonPressed(channel)

                    If Preset_TempBuffer.Pause(channel) = True Then EA9710DoubleStopKey(channel) = True

                End If

            Case 23 : EA9710ButtonLeftRight(1)
            Case 31 : EA9710ButtonLeftRight(2)
            ' Keys 19 and 27 only raise their flags. In the keynr 0 loop, when channels 19 and 27
            ' hold no loaded sound, they become spool rewind and spool forward of the selected
            ' sound, and their release stops spooling.
            Case 19 : EA9710Key(keynr) = True
            Case 27 : EA9710Key(keynr) = True
            Case 18 : Audio.PauseSound_Chain(EA9710SelectedSound)
            ' Key 20 moves the selected sound to its CueInPoint.
            Case 20 : FENNEVIA.ADJS_SetPlaybackPosition(EA9710SelectedSound, CUInt(Preset_TempBuffer.CueInPoint(EA9710SelectedSound)), 0)

            Case 17

                ' The preset keys act only on the sound and hotkey screens, so they cannot change
                ' presets while a menu or list is shown.
                If EA9710ActiveScreen = 1 Or EA9710ActiveScreen = 7 Then Presets.Previous_Preset()

            Case 25

                If EA9710ActiveScreen = 1 Or EA9710ActiveScreen = 7 Then Presets.Next_Preset()

            Case 26

                ' Key 26 sets the play flag of the selected sound when that sound is paused, so
                ' the next keynr 0 pass calls Audio.PlayButtonPressed for it.
                If FENNEVIA.ADJS_ChannelIsPaused(EA9710SelectedSound) = True Then EA9710Key(EA9710SelectedSound) = True

            Case 22 : EA9710ButtonPlusMinus(1)
            Case 30 : EA9710ButtonPlusMinus(2)

            Case 21

                ' The menu key toggles. From the listed screens it opens the main menu and
                ' highlights EA9710InvertedMenuNew. From the menu it returns to the sound or
                ' hotkey screen with the selection cleared. From a message screen (9) it redraws
                ' and then clears the selected sound, but not EA9710SoundFrameSelected.
                Select Case EA9710ActiveScreen

                    Case 1, 2, 4, 5, 6, 7

                        EA9710ActiveScreen = 3
                        EA9710DrawMainMenuBox()
                        EA9710InvertMainMenuOption(EA9710InvertedMenuNew)

                    Case 3

                        EA9710SelectedSound = 0
                        EA9710PreviousSelectionFrame = 0
                        EA9710SoundFrameSelected = False

                        If EA9710HotkeyMode = True Then
                            EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
                            EA9710RedrawHotkeyScreen()
                        Else
                            EA9710RedrawScreen()
                        End If

                    Case 9

                        If EA9710HotkeyMode = True Then
                            EA9710RedrawHotkeyScreen()
                        Else
                            EA9710RedrawScreen()
                        End If

                        EA9710SelectedSound = 0
                        EA9710PreviousSelectionFrame = 0

                End Select

            Case 24 : EA9710ButtonUpDown(1)
            Case 32 : EA9710ButtonUpDown(2)
            ' Key 28 calls Audio.PanicStop with 1 and 64, the same pair used by the preset recall
            ' in EA9710SelectionsMainMenu.
            Case 28 : Audio.PanicStop(1, 64)
            Case 29 : EA9710ButtonEnter()

            ' Key 109 marks every key as released. The next keynr 0 call then fires the release
            ' action for each key still recorded as pressed.
            Case 109

                For i = 1 To 32
                    EA9710Key(i) = False
                Next

            Case 0

                ' keynr 0 walks all 32 channels. A raised flag not yet acted on fires a press:
                ' play for a loaded channel, or spooling for 19 and 27. A lowered flag that was
                ' acted on fires the matching release. EA9710KeyPressed is updated in each case,
                ' so every edge is handled once.
                For channel = 1 To 32

                    If EA9710Key(channel) = True And EA9710KeyPressed(channel) = False Then

                        If FENNEVIA.ADJS_SoundIsLoaded(channel) = True Then

                            Audio.PlayButtonPressed(channel)

                        Else

                            Select Case channel
                                Case 19
                                    If EA9710SelectedSound > 0 Then Audio.SpoolRewind(EA9710SelectedSound)
                                Case 27
                                    If EA9710SelectedSound > 0 Then Audio.SpoolForward(EA9710SelectedSound)
                            End Select

                        End If

                        EA9710KeyPressed(channel) = True

                    End If

                    If EA9710Key(channel) = False And EA9710KeyPressed(channel) = True Then

                        If FENNEVIA.ADJS_SoundIsLoaded(channel) = True Then

                            Audio.PlayButtonReleased(channel)

                        Else

                            Select Case channel
                                Case 19
                                    If EA9710SelectedSound > 0 Then Audio.SpoolStop()
                                Case 27
                                    If EA9710SelectedSound > 0 Then Audio.SpoolStop()
                            End Select

                        End If

                        EA9710KeyPressed(channel) = False

                    End If

                Next

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710_KeyMessages")

    End Sub

    ''' <summary>
    ''' Arms MainForm.KeyRepeatTimer for the keys 19, 22, 23, 24, 27, 30, 31 and 32, using
    ''' EA9710KeyRepeatWaitTime as the interval. That value is whatever the most recent button
    ''' handler stored, and a value of 0 stops the timer instead. Other keys only clear
    ''' EA9710KeyStatus.
    ''' </summary>
    Public Sub EA9710KeyRepeat(keynr As Short)

        Select Case keynr

            Case 109

                EA9710KeyStatus = True
                Exit Sub

            Case 0

                ' The timer is stopped here only when 109 came before this 0. A 0 after any other
                ' key leaves it running.
                If EA9710KeyStatus = True Then MainForm.KeyRepeatTimer.Stop()
                Exit Sub

            Case 19, 22, 23, 24, 27, 30, 31, 32

                EA9710KeyStatus = False

            Case Else

                EA9710KeyStatus = False
                Exit Sub

        End Select

        EA9710RepeatKey = keynr

        If EA9710KeyRepeatWaitTime > 0 Then

            MainForm.KeyRepeatTimer.Interval = EA9710KeyRepeatWaitTime
            MainForm.KeyRepeatTimer.Start()

        Else

            MainForm.KeyRepeatTimer.Stop()

        End If

    End Sub

    ''' <summary>
    ''' Moves the highlight on the current screen. direction 2 goes to the next item and any other
    ''' value to the previous one. Each branch sets the repeat wait that EA9710KeyRepeat uses.
    ''' </summary>
    Public Sub EA9710ButtonUpDown(direction As Integer)

        On Error GoTo ErrorHandler

        Select Case EA9710ActiveScreen

            Case 1

                EA9710KeyRepeatWaitTime = 250
                EA9710SoundFrameSelected = True

                ' Sound frames cycle 0, 1 to 8, 0. Going forward from 8 wraps to 0 (no selection)
                ' and clears EA9710SoundFrameSelected. Going back from 1 gives 0, and from 0 gives
                ' 8. The frame being left is redrawn with clear True before the new one.
                If direction = 2 Then

                    If EA9710PreviousSelectionFrame > 0 Then EA9710DrawSoundSelectionFrame(EA9710PreviousSelectionFrame, True)

                    EA9710SelectedSound += 1

                    If EA9710SelectedSound >= 9 Then
                        EA9710SelectedSound = 0
                        EA9710SoundFrameSelected = False
                    End If

                    EA9710DrawSoundSelectionFrame(EA9710SelectedSound, False)
                    EA9710PreviousSelectionFrame = EA9710SelectedSound

                Else

                    EA9710SelectedSound -= 1

                    If EA9710SelectedSound = 0 Then EA9710SoundFrameSelected = False
                    If EA9710SelectedSound < 0 Then EA9710SelectedSound = 8

                    If EA9710PreviousSelectionFrame > 0 Then EA9710DrawSoundSelectionFrame(EA9710PreviousSelectionFrame, True)

                    EA9710DrawSoundSelectionFrame(EA9710SelectedSound, False)
                    EA9710PreviousSelectionFrame = EA9710SelectedSound

                End If

                ' Only a real frame is passed to SelectChannel. Wrapping to 0 leaves the channel
                ' that was last selected.
                Select Case EA9710SelectedSound
                    Case 1 To 8 : SelectChannel(EA9710SelectedSound)
                End Select

            Case 2

                EA9710KeyRepeatWaitTime = 250

                ' Setting rows cycle 1 to 14 in either direction: forward from 14 gives 1 and back
                ' from 1 gives 14.
                If direction = 2 Then
                    EA9710InvertedOptionNew += 1
                    If EA9710InvertedOptionNew >= 15 Then EA9710InvertedOptionNew = 1
                Else
                    EA9710InvertedOptionNew -= 1
                    If EA9710InvertedOptionNew < 1 Then EA9710InvertedOptionNew = 14
                End If

                EA9710InvertSoundSettingOption(EA9710InvertedOptionOld)
                EA9710InvertSoundSettingOption(EA9710InvertedOptionNew)
                EA9710InvertedOptionOld = EA9710InvertedOptionNew

            Case 3

                EA9710KeyRepeatWaitTime = 250

                ' Menu rows cycle 1 to 7. From the starting value 0, forward gives 1 and back
                ' gives 7.
                If direction = 2 Then
                    EA9710InvertedMenuNew += 1
                    If EA9710InvertedMenuNew >= 8 Then EA9710InvertedMenuNew = 1
                Else
                    EA9710InvertedMenuNew -= 1
                    If EA9710InvertedMenuNew < 1 Then EA9710InvertedMenuNew = 7
                End If

                EA9710InvertMainMenuOption(EA9710InvertedMenuOld)
                EA9710InvertMainMenuOption(EA9710InvertedMenuNew)
                EA9710InvertedMenuOld = EA9710InvertedMenuNew

            Case 4

            Case 5

            Case 6

                ' A wait of 0 makes EA9710KeyRepeat stop the timer, so switching between the two
                ' boxes does not repeat. Either direction swaps 1 and 2.
                EA9710KeyRepeatWaitTime = 0

                If direction = 2 Then
                    EA9710InvertedPlaylistMenuNew += 1
                    If EA9710InvertedPlaylistMenuNew >= 3 Then EA9710InvertedPlaylistMenuNew = 1
                Else
                    EA9710InvertedPlaylistMenuNew -= 1
                    If EA9710InvertedPlaylistMenuNew < 1 Then EA9710InvertedPlaylistMenuNew = 2
                End If

                EA9710InvertPlaylistMenuSelection(EA9710InvertedPlaylistMenuOld)
                EA9710InvertPlaylistMenuSelection(EA9710InvertedPlaylistMenuNew)
                EA9710InvertedPlaylistMenuOld = EA9710InvertedPlaylistMenuNew

            ' Hotkey cells cycle 0 to 32 but skip cells without a loaded sound. After the step,
            ' the loop searches onward (or backward) for the next loaded cell. If none is found,
            ' the loop ends with i at 33 (or 0), and the old selection is restored without any
            ' redraw. With sounds only on 3 and 10, forward from 3 lands on 10 and forward from 10
            ' stays on 10, so the selection wraps to 0 only from 32 itself.
            Case 7

                EA9710KeyRepeatWaitTime = 250
                EA9710SoundFrameSelected = True

                Dim oldsound As Short
                Dim i As Short

                If direction = 2 Then

                    oldsound = EA9710SelectedSound
                    EA9710SelectedSound += 1

                    If EA9710SelectedSound >= 33 Then
                        EA9710SelectedSound = 0
                        EA9710SoundFrameSelected = False
                    End If

                    If EA9710SelectedSound > 0 Then

                        If FENNEVIA.ADJS_SoundIsLoaded(EA9710SelectedSound) = False Then

                            For i = EA9710SelectedSound To 32
                                If FENNEVIA.ADJS_SoundIsLoaded(i) = True Then
                                    EA9710SelectedSound = i
                                    Exit For
                                End If
                            Next

                            If i = 33 Then
                                EA9710SelectedSound = oldsound
                                Exit Sub
                            End If

                        End If

                    End If

                Else

                    oldsound = EA9710SelectedSound
                    EA9710SelectedSound -= 1

                    If EA9710SelectedSound = 0 Then EA9710SoundFrameSelected = False
                    If EA9710SelectedSound < 0 Then EA9710SelectedSound = 32

                    If EA9710SelectedSound > 0 Then

                        If FENNEVIA.ADJS_SoundIsLoaded(EA9710SelectedSound) = False Then

                            For i = EA9710SelectedSound To 1 Step -1
                                If FENNEVIA.ADJS_SoundIsLoaded(i) = True Then
                                    EA9710SelectedSound = i
                                    Exit For
                                End If
                            Next

                            If i = 0 Then
                                EA9710SelectedSound = oldsound
                                Exit Sub
                            End If

                        End If

                    End If

                End If

                ' The cell being left is redrawn with clear True before the new cell is framed, as
                ' on the sound screen.
                If EA9710PreviousSelectionFrame > 0 Then EA9710DrawHotkeySelectionFrame(EA9710PreviousSelectionFrame, True)

                EA9710DrawHotkeySelectionFrame(EA9710SelectedSound, False)
                EA9710PreviousSelectionFrame = EA9710SelectedSound

                Select Case EA9710SelectedSound
                    Case 1 To 32 : SelectChannel(EA9710SelectedSound)
                End Select

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710ButtonUpDown")

    End Sub

    ''' <summary>
    ''' Plus and minus act per screen. On screens 1 and 7 they step the selected channel's chain,
    ''' but only when a frame is selected. On screen 2 they change the highlighted option through
    ''' EA9710SoundOptionChange. On screen 4 they scroll the file list, and on screen 6 they scroll
    ''' whichever box is highlighted.
    ''' </summary>
    Public Sub EA9710ButtonPlusMinus(direction As Integer)

        On Error GoTo ErrorHandler

        Select Case EA9710ActiveScreen

            Case 1

                EA9710KeyRepeatWaitTime = 250

                If EA9710SoundFrameSelected = True Then

                    If direction = 2 Then
                        Audio.JumpToNext_Chain(EA9710SelectedSound)
                        SoundList.SetVisibleEntry()
                    End If

                    If direction = 1 Then
                        Audio.JumpToPrevious_Chain(EA9710SelectedSound)
                        SoundList.SetVisibleEntry()
                    End If

                End If

            Case 2

                EA9710KeyRepeatWaitTime = 250

                If direction = 2 Then
                    EA9710SoundOptionChange(EA9710InvertedOptionNew, EA9710SelectedSound, True)
                Else
                    EA9710SoundOptionChange(EA9710InvertedOptionNew, EA9710SelectedSound, False)
                End If

            Case 4

                ' RS232Remotes.ResetComQueue runs and keys are held off for 250 before the list
                ' moves. The index then changes by one within 0 to Count - 1, and the whole list
                ' is redrawn. At either end nothing is redrawn.
                RS232Remotes.ResetComQueue()
                EA9710KeyRejectTime = 250

                If direction = 2 Then

                    EA9710KeyRepeatWaitTime = 1000

                    If EA9710FileListIndex < EA9710FileList.Count() - 1 Then
                        EA9710FileListIndex += 1
                        EA9710DrawFileList()
                    End If

                Else

                    EA9710KeyRepeatWaitTime = 1000

                    If EA9710FileListIndex > 0 Then
                        EA9710FileListIndex -= 1
                        EA9710DrawFileList()
                    End If

                End If

            Case 5

            Case 6

                ' The playlist index stays within 0 to 4, the five menu entries that
                ' EA9710DrawPlayListBig reads. The preset index stays within the list's item
                ' count. The repeat wait is 250 for playlists and 400 for presets.
                If direction = 2 Then

                    If EA9710InvertedPlaylistMenuNew = 1 Then

                        EA9710KeyRepeatWaitTime = 250

                        If EA9710PlaylistIndex + 1 < 5 Then
                            EA9710PlaylistIndex += 1
                            EA9710DrawPlayListBig(EA9710PlaylistIndex)
                        End If

                    Else

                        EA9710KeyRepeatWaitTime = 400

                        If EA9710PresetIndex + 1 < MainForm.lstPresets.Items.Count Then
                            EA9710PresetIndex += 1
                            EA9710DrawPresetListBig(EA9710PresetIndex)
                        End If

                    End If

                Else

                    If EA9710InvertedPlaylistMenuNew = 1 Then

                        EA9710KeyRepeatWaitTime = 250

                        If EA9710PlaylistIndex > 0 Then
                            EA9710PlaylistIndex -= 1
                            EA9710DrawPlayListBig(EA9710PlaylistIndex)
                        End If

                    Else

                        EA9710KeyRepeatWaitTime = 400

                        If EA9710PresetIndex > 0 Then
                            EA9710PresetIndex -= 1
                            EA9710DrawPresetListBig(EA9710PresetIndex)
                        End If

                    End If

                End If

            Case 7

                EA9710KeyRepeatWaitTime = 250

                If EA9710SoundFrameSelected = True Then

                    If direction = 2 Then
                        Audio.JumpToNext_Chain(EA9710SelectedSound)
                        SoundList.SetVisibleEntry()
                    End If

                    If direction = 1 Then
                        Audio.JumpToPrevious_Chain(EA9710SelectedSound)
                        SoundList.SetVisibleEntry()
                    End If

                End If

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710ButtonPlusMinus")

    End Sub

    ''' <summary>
    ''' Left and right act per screen. On screen 1, forward cycles the layout and back opens the
    ''' playlist and preset box. On screen 2 they step the channel, on screen 6 forward returns to
    ''' screen 1, and on screen 7 they jump between the two rows of the grid.
    ''' </summary>
    Public Sub EA9710ButtonLeftRight(direction As Integer)

        On Error GoTo ErrorHandler

        Select Case EA9710ActiveScreen

            Case 1

                RS232Remotes.ResetComQueue()
                EA9710KeyRepeatWaitTime = 1000

                If direction = 2 Then

                    ' Select Case True takes the first checked radio button. Checking the next
                    ' button and setting EA9710ScreenLayout together keeps the preferences and the
                    ' display in step. If no button is checked, the layout stays as it is and the
                    ' screen is only redrawn.
                    Select Case True

                        Case Preferences.rbtnEA9710DisplayLayout1.Checked
                            Preferences.rbtnEA9710DisplayLayout2.Checked = True
                            EA9710ScreenLayout = 2

                        Case Preferences.rbtnEA9710DisplayLayout2.Checked
                            Preferences.rbtnEA9710DisplayLayout3.Checked = True
                            EA9710ScreenLayout = 3

                        Case Preferences.rbtnEA9710DisplayLayout3.Checked
                            Preferences.rbtnEA9710DisplayLayout4.Checked = True
                            EA9710ScreenLayout = 4

                        Case Preferences.rbtnEA9710DisplayLayout4.Checked
                            Preferences.rbtnEA9710DisplayLayout1.Checked = True
                            EA9710ScreenLayout = 1

                    End Select

                    EA9710RedrawScreen()

                Else

                    EA9710DrawPresetPlaylistBox()
                    EA9710PlaylistIndex = 0
                    ' The preset box starts at the list's current selection. With no selection
                    ' that is -1, and EA9710DrawPresetListBig then reports an error instead of
                    ' drawing.
                    EA9710PresetIndex = MainForm.lstPresets.SelectedIndex
                    EA9710DrawPlayListBig(EA9710PlaylistIndex)
                    EA9710DrawPresetListBig(EA9710PresetIndex)
                    EA9710InvertPlaylistMenuSelection(EA9710InvertedPlaylistMenuNew)

                End If

            Case 2

                EA9710KeyRepeatWaitTime = 500

                If direction = 2 Then
                    ' In the setting box the channel steps through 1 to 32 with wraparound. Only
                    ' the values are refreshed (param_only True), and the screen stays 2.
                    EA9710SelectedSound += 1
                    If EA9710SelectedSound >= 33 Then EA9710SelectedSound = 1
                Else
                    EA9710SelectedSound -= 1
                    If EA9710SelectedSound <= 0 Then EA9710SelectedSound = 32
                End If

                SelectChannel(EA9710SelectedSound)
                EA9710DrawSoundSettingBox(EA9710SelectedSound, True)

            Case 4

            Case 5

            Case 6

                If direction = 2 Then
                    EA9710SelectedSound = 0
                    EA9710PreviousSelectionFrame = 0
                    EA9710SoundFrameSelected = False
                    EA9710RedrawScreen()
                End If

            Case 7

                ' With no selection the row jump does nothing.
                If EA9710SelectedSound = 0 Then Exit Sub

                ' Cells 1 to 16 gain 16 and cells 17 to 32 lose 16, so cell 5 and cell 21 swap.
                ' Unlike up and down, the target cell is not checked for a loaded sound.
                If direction = 2 Then
                    If EA9710SelectedSound < 17 Then EA9710SelectedSound += 16
                Else
                    If EA9710SelectedSound > 16 Then EA9710SelectedSound -= 16
                End If

                If EA9710PreviousSelectionFrame > 0 Then EA9710DrawHotkeySelectionFrame(EA9710PreviousSelectionFrame, True)

                EA9710DrawHotkeySelectionFrame(EA9710SelectedSound, False)
                EA9710PreviousSelectionFrame = EA9710SelectedSound

                Select Case EA9710SelectedSound
                    Case 1 To 32 : SelectChannel(EA9710SelectedSound)
                End Select

        End Select

        Exit Sub

ErrorHandler:
        ReportError("EA9710ButtonLeftRight")

    End Sub

    ''' <summary>
    ''' Confirms on the current screen. On screens 1 and 7 with a selection it opens the setting box
    ''' on option 1, and without one it redraws. On screen 2 it returns to the mode's screen, and on
    ''' screen 3 it runs the highlighted menu row. On screen 4 it opens the file at the marker, on
    ''' screen 6 it loads the chosen playlist or preset, and on screen 9 it returns to screen 1.
    ''' </summary>
    Public Sub EA9710ButtonEnter()

        Select Case EA9710ActiveScreen

            Case 1

                If EA9710SoundFrameSelected = True Then

                    ' The screen is set to 2 before drawing so the following up, down, plus and
                    ' minus keys act on the setting box. The highlight starts at option 1, the
                    ' sound list.
                    EA9710ActiveScreen = 2
                    EA9710DrawSoundSettingBox(EA9710SelectedSound, False)
                    EA9710InvertedOptionNew = 1
                    EA9710InvertSoundSettingOption(EA9710InvertedOptionNew)
                    EA9710InvertedOptionOld = EA9710InvertedOptionNew

                Else

                    EA9710SelectedSound = 0
                    EA9710PreviousSelectionFrame = 0
                    EA9710SoundFrameSelected = False
                    EA9710RedrawScreen()

                End If

            Case 2

                If EA9710HotkeyMode = True Then
                    EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
                    EA9710RedrawHotkeyScreen()
                Else
                    EA9710RedrawScreen()
                End If

            Case 3

                EA9710SelectionsMainMenu()

            Case 4

                ' An empty entry means the list had no files, since element 0 is "" then, so
                ' nothing is opened. The redraw runs only if loading did not leave screen 9 set,
                ' so a message screen raised while loading stays visible.
                If EA9710FileList(EA9710FileListIndex) <> "" Then

                    Dim playlistfolder As String = ReturnProperPath(PlaylistDirectory)
                    Dim playlistfile As String = EA9710FileList(EA9710FileListIndex)

                    Open_Playlist(playlistfolder + playlistfile, True)

                End If

                If EA9710ActiveScreen <> 9 Then EA9710RedrawScreen()

            Case 5

            Case 6

                If EA9710InvertedPlaylistMenuNew = 1 Then

                    Select Case EA9710PlaylistIndex
                        ' Mid(..., 3) drops the first two characters of the menu text before the
                        ' path is handed on. The five cases match the entries that
                        ' EA9710DrawPlayListBig reads.
                        Case 0 : MainMenus.Check_RecentPlaylistFile(Mid(MainForm.mnuRecentPlaylist1.Text, 3))
                        Case 1 : MainMenus.Check_RecentPlaylistFile(Mid(MainForm.mnuRecentPlaylist2.Text, 3))
                        Case 2 : MainMenus.Check_RecentPlaylistFile(Mid(MainForm.mnuRecentPlaylist3.Text, 3))
                        Case 3 : MainMenus.Check_RecentPlaylistFile(Mid(MainForm.mnuRecentPlaylist4.Text, 3))
                        Case 4 : MainMenus.Check_RecentPlaylistFile(Mid(MainForm.mnuRecentPlaylist5.Text, 3))
                    End Select

                    EA9710RedrawScreen()

                Else

                    ' The box's index is written back to MainForm.lstPresets before
                    ' Presets.SelectPresetFromList runs, so the choice goes through the list's own
                    ' selection.
                    MainForm.lstPresets.SelectedIndex = EA9710PresetIndex
                    Presets.SelectPresetFromList()
                    EA9710RedrawScreen()

                End If

            Case 7

                If EA9710SoundFrameSelected = True Then

                    EA9710ActiveScreen = 2
                    EA9710DrawSoundSettingBox(EA9710SelectedSound, False)
                    EA9710InvertedOptionNew = 1
                    EA9710InvertSoundSettingOption(EA9710InvertedOptionNew)
                    EA9710InvertedOptionOld = EA9710InvertedOptionNew

                Else

                    EA9710SelectedSound = 0
                    EA9710PreviousSelectionFrame = 0
                    EA9710SoundFrameSelected = False
                    EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
                    EA9710RedrawHotkeyScreen()

                End If

            Case 9

                EA9710SelectedSound = 0
                EA9710PreviousSelectionFrame = 0
                EA9710SoundFrameSelected = False
                EA9710RedrawScreen()

        End Select

    End Sub

    ''' <summary>
    ''' Runs the highlighted main-menu row. Row 1 builds and shows the file screen and stays there.
    ''' Rows 3, 5 and 6 return with the menu still shown. Rows 2, 4 and 7 act and then fall through
    ''' to the common end, which clears the selection and redraws the screen for the current mode.
    ''' </summary>
    Public Sub EA9710SelectionsMainMenu()

        Select Case EA9710InvertedMenuNew

            Case 1

                ' Only *.tea files directly in PlaylistDirectory are listed. The list, the header
                ' and the highlight are drawn in that order.
                EA9710_FillFileList(PlaylistDirectory, "*.tea")
                EA9710DrawFileScreen()
                EA9710DrawFileList()
                EA9710InvertFileMenuSelection(EA9710InvertedFileMenuNew)
                Exit Sub

            Case 2

                ' Saving is skipped when no playlist is loaded. The message passes 500 as the
                ' length argument, while other callers pass 0.
                If LoadedPlaylistFile <> "" Then
                    EA9710MessageScreen("Saving Playlist...", "", 500, True)
                    SavePlaylist(LoadedPlaylistFile)
                End If

            Case 3 : Exit Sub

            Case 4

                ' The recall uses the argument values shown and then makes channel 1 the selected
                ' channel.
                Presets.Recall_Preset(Presets.Preset(Presets.SelectedPreset), 1, 64, False, False, True)
                SelectChannel(1)

            Case 5 : Exit Sub
            Case 6 : Exit Sub

            Case 7

                ' The checkbox and the flag change together so the preferences and the console
                ' agree. The common end then draws the screen for the new mode.
                If EA9710HotkeyMode = True Then
                    Preferences.chkEA9710HotkeyMode.Checked = False
                    EA9710HotkeyMode = False
                Else
                    Preferences.chkEA9710HotkeyMode.Checked = True
                    EA9710HotkeyMode = True
                End If

        End Select

        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "12,3" & vbCr, 0)

        ' Clearing the selection before the redraw means the sound and hotkey screens start with
        ' no frame drawn.
        EA9710SelectedSound = 0
        EA9710PreviousSelectionFrame = 0
        EA9710SoundFrameSelected = False

        If EA9710HotkeyMode = True Then
            EA9710MessageScreen("Loading Hotkeys...", "", 0, True)
            EA9710RedrawHotkeyScreen()
        Else
            EA9710RedrawScreen()
        End If

    End Sub

#End Region

#Region "File List"

    ''' <summary>
    ''' Rebuilds EA9710FileList from the files in fPath that match any pattern in fPattern,
    ''' searching the top level only, and stores the names without the folder. The list starts as a
    ''' single "" element, so with no match element 0 stays "" and the index is reset to 0. An error
    ''' from GetFiles, such as a missing folder, reaches the caller because no handler is set here.
    ''' </summary>
    Public Sub EA9710_FillFileList(fPath As String, ParamArray fPattern() As String)

        ReDim EA9710FileList(0)
        EA9710FileList(0) = ""

        Dim fName As String
        Dim i As Integer = 0

        ' The trailing separator makes Substring(fPath.Length) leave only the file name.
        If Not fPath.EndsWith("\") And Not fPath.EndsWith("/") Then fPath &= "\"

        For Each fName In My.Computer.FileSystem.GetFiles(fPath, FileIO.SearchOption.SearchTopLevelOnly, fPattern)

            ' ReDim Preserve grows the array by one element per file, so the entries follow the
            ' order in which GetFiles returns the files.
            ReDim Preserve EA9710FileList(i)
            EA9710FileList(i) = fName.Substring(fPath.Length)

            ' The loaded playlist becomes the current row if found. Otherwise EA9710FileListIndex
            ' keeps its earlier value while that is still within the list.
            If ExtractFilename(LoadedPlaylistFile, False) & ".tea" = EA9710FileList(i) Then EA9710FileListIndex = i

            i += 1

        Next

        ' For example, an index of 7 left from a longer listing with only five files now gives 7 >
        ' 4, and the index becomes 0.
        If EA9710FileListIndex > EA9710FileList.Count() - 1 Then EA9710FileListIndex = 0

    End Sub

    ''' <summary>
    ''' Draws 25 rows: three before the current index, the current one on row 4 beside the "&gt;"
    ''' marker, and 21 after. Each row is fitted to 26 characters, and longer names are cut to 25
    ''' plus "~". Rows start at 302 and drop by 12 down to 14, and rows with no entry are sent as
    ''' blanks.
    ''' </summary>
    Public Sub EA9710DrawFileList()

        Dim lindex, listlength As Integer
        Dim textboxes(25) As String
        Dim listentries(25) As String
        Dim x As Integer
        Dim offset As Integer = 1

        On Error GoTo ErrorHandler

        lindex = EA9710FileListIndex
        listlength = EA9710FileList.Count()

        If lindex - 3 >= 0 Then listentries(1) = EA9710FileList(lindex - 3)
        If lindex - 2 >= 0 Then listentries(2) = EA9710FileList(lindex - 2)
        If lindex - 1 >= 0 Then listentries(3) = EA9710FileList(lindex - 1)
        listentries(4) = EA9710FileList(lindex)

        ' offset runs from 1 to 21 alongside x from 5 to 25, so row x shows entry lindex + x - 4.
        For x = 5 To 25

            If lindex + offset < listlength Then listentries(x) = EA9710FileList(lindex + offset)
            offset += 1

        Next

        For x = 1 To 25

            textboxes(x) = Space(26)

            If Len(listentries(x)) <= 26 Then

                textboxes(x) = LSet(listentries(x), 26)

            End If

            If Len(listentries(x)) > 26 Then

                textboxes(x) = LSet(listentries(x), 25) & "~"

            End If

            textboxes(x) = EA9710ConvertCharacters(textboxes(x))

        Next

        ' When the list is empty, the marker row shows a notice instead. The notice is exactly 26
        ' characters, the same width as a padded row.
        If EA9710FileList(0) = "" Then textboxes(4) = "[No playlist files found!]"

        RS232Remotes.FillComQueue("Z" & "302,17," + textboxes(1) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "290,17," + textboxes(2) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "278,17," + textboxes(3) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "266,7,>" + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "266,17," + textboxes(4) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "254,17," + textboxes(5) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "242,17," + textboxes(6) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "230,17," + textboxes(7) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "218,17," + textboxes(8) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "206,17," + textboxes(9) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "194,17," + textboxes(10) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "182,17," + textboxes(11) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "170,17," + textboxes(12) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "158,17," + textboxes(13) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "146,17," + textboxes(14) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "134,17," + textboxes(15) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "122,17," + textboxes(16) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "110,17," + textboxes(17) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "98,17," + textboxes(18) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "86,17," + textboxes(19) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "74,17," + textboxes(20) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "62,17," + textboxes(21) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "50,17," + textboxes(22) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "38,17," + textboxes(23) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "26,17," + textboxes(24) + vbCr, 0)
        RS232Remotes.FillComQueue("Z" & "14,17," + textboxes(25) + vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710DrawFileList")

    End Sub

    ''' <summary>
    ''' Highlights row 1, 2 or 3 with a K command between V3 and V1. EA9710SelectionsMainMenu calls
    ''' it once after the list is drawn.
    ''' </summary>
    Public Sub EA9710InvertFileMenuSelection(optnr As Integer)

        On Error GoTo ErrorHandler

        Dim comtext As String = Choose(optnr, "K264,15,276,229", _
                                              "K221,15,233,229", _
                                              "K121,15,133,229")

        RS232Remotes.FillComQueue("V3" & vbCr, 0)
        RS232Remotes.FillComQueue(comtext + vbCr, 0)
        RS232Remotes.FillComQueue("V1" & vbCr, 0)

        Exit Sub

ErrorHandler:
        ReportError("EA9710InvertFileMenuSelection")

    End Sub

    ''' <summary>
    ''' Replaces the screen with a bordered notice, in English when UILanguage is "english" and in
    ''' German otherwise, and sets screen 9. From screen 9 the menu key and Enter redraw the normal
    ''' screen. The German text supplies its one accented letter directly as Chr(148), the code
    ''' EA9710ConvertCharacters uses for ö, because this text does not pass through that routine.
    ''' </summary>
    Public Sub EA9710OldPlaylistError()

        EA9710ClearScreen()

        EA9710ActiveScreen = 9

        RS232Remotes.FillComQueue("N" & "315,5,5,235,3" & vbCr, 0)
        RS232Remotes.FillComQueue(Chr(27) & Chr(27) & "F" & "11,3" & vbCr, 0)

        If UILanguage = "english" Then

            RS232Remotes.FillComQueue("Z" & "300,10,WARNING!" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "280,10,This Teatro version uses" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "260,10,a new fileformat for the" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "240,10,playlists. Previous" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "220,10,playlists can not be" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "200,10,loaded with this version." & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "15,10,(Hit 'Menu' to continue)" & vbCr, 0)

        Else

            RS232Remotes.FillComQueue("Z" & "300,10,ACHTUNG!" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "280,10,Diese TEATRO Version" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "260,10,benutzt ein neues Playlist" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "240,10,Dateiformat. Alte Playlists" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "220,10,k" & Chr(148) & "nnen nicht mehr" & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "200,10,geladen werden." & vbCr, 0)
            RS232Remotes.FillComQueue("Z" & "15,10,(Weiter mit 'Menu' Taste)" & vbCr, 0)

        End If

    End Sub

#End Region

#Region "Unused"

    Public Sub EA9710TextReaderLoad()

    End Sub

    Public Function EA9710TextReaderMakeLine(text_line As String) As String

        Return text_line

    End Function

    Public Function EA9710TextReaderMakeStrings() As Boolean

        Return False

    End Function

    Public Sub EA9710TextReaderScrollDown()

    End Sub

    Public Sub EA9710TextReaderScrollUp()

    End Sub

    Public Sub EA9710TextReaderSendLine(sendtext As String, line As Long)

    End Sub

    Public Sub EA9710TextReaderShowPage(string_index As Long)

    End Sub

    Public Sub EA9710LoadPlaylist(Path As String)

    End Sub

    Public Sub EA9710ShowInitCountdown()

    End Sub

    Public Sub EA9710DrawPlayList()

    End Sub

    Public Sub EA9710DrawPlaylistFrame()

    End Sub

    Public Function EA9710ExtractFolderName(fPath As String) As String

        Dim folderName As String = ""

        Return folderName

    End Function

    Public Sub EA9710_FillDriveList()

    End Sub

    Public Sub EA9710DrawDriveList()

    End Sub

    Public Sub EA9710_FillFolderList(fPath As String)

    End Sub

    Public Sub EA9710DrawFolderList()

    End Sub

#End Region

End Module
