' Handles the main window's life cycle and keyboard input. On load and first show it initializes
' state, runs the license check, then restores the touchscreen, grid layout, playlist, remotes and
' splitter position according to the preferences. Closing is guarded by unsaved-change checks and
' a confirmation prompt before devices, remotes, plugins, timers and the audio engine are shut
' down. Function keys act as play buttons, with press and release tracked across the KeyDown and
' KeyUp handlers through KeyPressed and PressedButtonID. Digit keys toggle play groups.
Imports sev.Lock
Imports System.IO
Imports System.Resources
Imports System.Threading
Imports SkinSoft.VisualStyler
Imports Syncfusion.Windows.Forms.Grid

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the button ID fired by the last function-key press, so KeyUp can release that same
    ''' button even if the modifier changed in between.
    ''' </summary>
    Private PressedButtonID As Short

    ''' <summary>
    ''' The message is built in English or German from the exception, logged, shown, and then the
    ''' application exits. Because ErrorMessage is now non-empty, FormClosing lets the close go
    ''' through without any prompts.
    ''' </summary>
    Private Sub GeneralErrorHandler(sender As Object, e As ThreadExceptionEventArgs)
        If UILanguage = "english" Then
            ErrorMessage = "Unexpected Application Error:" + vbNewLine + "An error logfile has been written to:" + vbNewLine + UsersMyErrorLogsFolder + vbNewLine + "Please contact TELLAVO Software with this information! Thank you!" + vbNewLine + vbNewLine + "Error:" + vbNewLine + e.Exception.Message + vbNewLine + vbNewLine + "Source: " + vbNewLine + e.Exception.StackTrace.ToString
        Else
            ErrorMessage = "Unerwarteter Anwendungsfehler:" + vbNewLine + "Eine Fehler Logdatei wurde erzeugt im Verzeichnis:" + vbNewLine + UsersMyErrorLogsFolder + vbNewLine + "Bitte kontaktieren Sie TELLAVO Software mit dieser Information! Danke!" + vbNewLine + vbNewLine + "Fehler:" + vbNewLine + e.Exception.Message + vbNewLine + vbNewLine + "Quelle: " + vbNewLine + e.Exception.StackTrace.ToString
        End If
        CreateLogMessage(ErrorMessage)
        MessageBox.Show(ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Windows.Forms.Application.Exit()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Initialize_All()
        SystemMessages.AddSystemMessage("Initializing done!", "System")
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SystemMessages.AddSystemMessage("Showing MainForm...", "System")
        Dim Successful As Boolean = False

        tabRight.Visible = True

        ' These styles turn on double-buffered painting done fully by the form.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Text = String.Format("Teatro v{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

        '***SevenLock***
        SystemMessages.AddSystemMessage("Checking License...", "System")
        ZALVILIO2.SevLock_Check()
        ' If the check set ForceProgramEnd, the rest of startup is skipped, and FormClosing will
        ' later close without prompting.
        If ForceProgramEnd Then Exit Sub

        '*** Open Touchscreen
        If Preferences.chkShowTouchScreenOnStartup.Checked Then Touchscreen.Show()

        '*** Open last grid layout
        If Preferences.chkLoadLastGridLayout.Checked Then
            ' A stored layout path that no longer exists is cleared, so it is not treated as the
            ' loaded layout.
            If LoadedLayoutFile <> "" And IO.File.Exists(LoadedLayoutFile) Then
                SystemMessages.AddSystemMessage("Opening Channelgrid Layout...", "System")
                Open_ChannelGrid_Layout(LoadedLayoutFile)
            Else
                LoadedLayoutFile = ""
            End If
        End If

        Me.tabLeft.Visible = True
        Scroll_Grid_Through()

        '*** Load Last Playlist
        If Preferences.chkLoadLastPlaylist.Checked Then
            ' The third argument gives an empty string when the value is absent, so a missing
            ' entry simply skips opening a playlist.
            Dim RecentPlaylist As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist1", "")
            If RecentPlaylist <> "" Then
                SystemMessages.AddSystemMessage("Opening last Playlist...", "System")
                Open_Playlist(RecentPlaylist, False)
                Successful = True
            End If
        End If

        '*** Establish Remote Connections
        If Preferences.chkTREnabled.Checked Then Activate_TR_Remote()
        If Preferences.chkTR4Mode.Checked Then Activate_Preh_Keyboard()
        If Preferences.chkDM500Enabled.Checked Then DM500_Activation(True)
        If Preferences.chkJLCEnabled.Checked Then JLC_Activation(True)
        ' The firmware check runs only after the remote activations above, which may have set
        ' TR3Detected.
        If TR3Detected Then Check_Firmware_Version()
        tabLeft.Refresh()

        '*** Setting Splitcontainter location
        If SoundInfoSplitterPosition = 0 Then SoundInfoSplitterPosition = lstSounds.Height - 100
        ' A stored position of 0 counts as unset and falls back to 100 pixels above the list's
        ' bottom, e.g. a list height of 400 gives 300.
        splSoundlist.SplitterDistance = SoundInfoSplitterPosition

        SystemMessages.AddSystemMessage("Showing MainForm done!", "System")
    End Sub

#Region " Close Program "
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim result As DialogResult = DialogResult.Cancel

        ' Error exits and forced ends close at once, with no save checks or confirmation.
        If ErrorMessage <> "" Or ForceProgramEnd = True Then
            e.Cancel = False
            Exit Sub
        End If

        ' KeyDown set this flag for Alt+F4. The first close attempt is cancelled and the flag
        ' reset, so Alt+F4 alone does not quit; a later close request goes through the normal
        ' checks.
        If AltF4_pressed = True Then
            e.Cancel = True
            AltF4_pressed = False
            Exit Sub
        End If

        '*** Panic button
        PanicStop(1, 64)

        '*** Check for empty Logfile
        Check_If_Log_Is_Empty()

        '*** Check if Preset is saved
        If CheckPresetChanges() = False Then
            ' Either save check returning False cancels closing before anything is shut down. The
            ' panic stop above has already run at that point.
            e.Cancel = True
            Exit Sub
        End If

        '*** Check if Playlist is saved
        If CheckPlaylistSavedStatus() = False Then
            e.Cancel = True
            Exit Sub
        End If

        If UILanguage = "english" Then
            result = MessageBox.Show("Would you like to quit Teatro?", "Teatro", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        Else
            result = MessageBox.Show("Möchten Sie Teatro beenden?", "Teatro", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If

        ' From here on the shutdown is committed, and the steps below do not cancel it.
        If result = DialogResult.OK Then
            e.Cancel = False
        Else
            e.Cancel = True
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        '*** Shut XKeys down
        If XKeysDeviceEnabled = True Then
            DisconnectXKeys()
            ' After disconnecting, the code waits 100 ms before closing the interface and
            ' disabling the reader.
            Wait(100)
            XKeysDevices(XKeysDeviceID).CloseInterface()
            XKeysReader.Enabled = False
            XKeysDeviceEnabled = False
        End If

        '*** Write Settings To Main.vb Variables And To Registry
        WriteSettingsToRegistry()

        '*** Close GPIO Module
        ClosePIO(1)
        ' All three GPIO modules are closed by index, whether or not they were opened.
        ClosePIO(2)
        ClosePIO(3)

        '*** Close MIDI Module
        Close_Midi()

        '*** Disable remotes
        If Preferences.chkDM500Enabled.Checked Then DM500_Activation(False)
        If Preferences.chkTREnabled.Checked Then Close_TR_Remote()
        If Preferences.chkTR4Mode.Checked Then Deactivate_Preh_Keyboard()
        If Preferences.chkJLCEnabled.Checked Then JLC_Activation(False)

        '*** Saving Favourites
        SoundPreviewSearch.SaveFavouritesToDisk()

        '*** Deintializing
        tabLeft.Visible = False
        tabRight.Visible = False
        stbStatus.Text = ""
        Refresh()

        ' Only the English and German texts are set, so any other UILanguage keeps the label's
        ' existing text.
        If UILanguage = "english" Then Message.lblMessage.Text = "Teatro is closing - please wait ..."
        If UILanguage = "deutsch" Then Message.lblMessage.Text = "Teatro wird beendet - bitte warten ..."

        Message.Show()
        Message.Refresh()

        'ADJS
        If ADJS_AudioEngine = "ASIO" Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "ASIOInitSuccessful", CStr(True))

        '*** Unload all VST Plugins
        UnloadAllVSTEffects()

        '*** Resetting MainForm changes
        SetAutoplayPictures(True)
        ' Exceptions from the engine reset are swallowed so the remaining shutdown steps still
        ' run.
        Try
            ADJS.ResetEngine()
        Catch ex As Exception
        End Try

        StopwatchTimer.Stop()
        SoundStopTimer.Stop()

        '*** Stop SfGridLevel Timer
        Stop_SfGrid_Level_Timer()

        If VisualStyler.SkinEnabled Then VisualStyler.RemoveApplicationSkin(False)

        Cursor.Current = Cursors.Default


    End Sub
#End Region

#Region " Keystrokes "

    Public Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Every key press clears the flag, so only an Alt+F4 that comes right before the close
        ' request suppresses the close.
        AltF4_pressed = False
        Dim CurrentCell_SfGrid As GridCurrentCell = SfGrid.CurrentCell
        Dim CurrentCell_SfCueList As GridCurrentCell = CueList.SfCueListGrid.CurrentCell

        Select Case e.KeyCode
            Case Keys.F1 To Keys.F12
                Dim ButtonID As Short

                '*** Handle Function Keys
                ChannelModifier = 0
                ' Only a single modifier is matched. A combination such as Shift+Ctrl matches no
                ' case and leaves the offset at 0.
                Select Case e.Modifiers
                    Case Keys.Shift
                        ChannelModifier = 12
                    Case Keys.Control
                        ChannelModifier = 24
                    Case Keys.Alt
                        ChannelModifier = 36
                        If e.KeyCode = Keys.F4 Then AltF4_pressed = True
                End Select

                ' F1 to F12 map to 1 to 12, and each modifier adds one bank of 12. For example,
                ' Ctrl+F3 gives 3 + 24 = 27 and Alt+F12 gives 12 + 36 = 48.
                ButtonID = e.KeyCode - Keys.F1 + 1 + ChannelModifier

                ' Auto-repeat KeyDown events keep KeyPressed set, so holding a key fires the play
                ' button once until KeyUp clears it.
                If Not KeyPressed Then
                    '*** Simulate Button Press
                    KeyPressed = True
                    PressedButtonID = ButtonID
                    PlayButtonPressed(ButtonID)
                End If

                If SelectedChannel <> ButtonID Then SelectChannel(ButtonID)

            Case Keys.Escape
                PanicStop(1, 64)
            Case Keys.Delete
            Case Keys.OemBackslash
                mnuPresetChannelControl.Checked = Not mnuPresetChannelControl.Checked
                Menu_PresetChannelControl(Me, Nothing)

            Case Else

                Select Case e.Modifiers
                    Case Keys.Alt

                        Select Case e.KeyCode

                            Case Keys.Z
                                SystemMessages.Show()
                        End Select

                End Select
        End Select

        '*** Play / Stop playgroups
        Select Case e.KeyValue
            ' This second Select runs after the first one for every key, so digits 1 to 9 toggle
            ' play groups.
            Case Keys.D1 To Keys.D9
                ' The toggle is skipped while the info column, cue list column 2 or the logging
                ' grid editor has focus, so typed digits go to those cells instead.
                If CurrentCell_SfGrid.ColIndex = SfG_Info Then Exit Sub 'Do nothing!
                If CurrentCell_SfCueList.ColIndex = 2 Then Exit Sub
                If SfGridLogging.CurrentCell.HasControlFocus Then Exit Sub

                ' The digit is taken from its key value, e.g. D3 minus D0 gives play group 3.
                Dim PlayGroup As Short = e.KeyValue - Keys.D0

                If PlayGroup > 0 And PlayGroup < 10 Then
                    If PlayGroupHasPlayingMembers(PlayGroup) = False Then
                        StartWholePlayGroup(PlayGroup)
                    Else
                        StopWholePlaygroup(PlayGroup)
                    End If
                End If
        End Select

    End Sub

    Public Sub MainForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1 To Keys.F12
                Dim ButtonID As Short

                '*** Handle Function Keys
                ChannelModifier = 0
                Select Case e.Modifiers
                    Case Keys.Shift
                        ChannelModifier = 12
                    Case Keys.Control
                        ChannelModifier = 24
                    Case Keys.Alt
                        ChannelModifier = 36
                End Select

                ButtonID = e.KeyCode - Keys.F1 + 1 + ChannelModifier

                ' If the released key matches the pressed key's position within its bank of 12,
                ' the stored ID is used. For example, with Shift+F2 pressed (ID 14) and Shift let
                ' go first, F2's KeyUp computes 2, but (14 - 1) Mod 12 = 1 = F2 - F1, so button 14
                ' is released.
                If KeyPressed And (PressedButtonID - 1) Mod 12 = e.KeyCode - Keys.F1 Then ButtonID = PressedButtonID
                PlayButtonReleased(ButtonID)
                KeyPressed = False

            Case Keys.Up, Keys.Down


        End Select

    End Sub

#End Region

#Region " Resize MainForm "
    ''' <summary>
    ''' The eight channel-range buttons and the eight channel panels stay hidden for the whole drag
    ''' and are shown again in ResizeEnd.
    ''' </summary>
    Private Sub MainForm_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        rbtn_Channels_1to8.Visible = False
        rbtn_Channels_9to16.Visible = False
        rbtn_Channels_17to24.Visible = False
        rbtn_Channels_25to32.Visible = False
        rbtn_Channels_33to40.Visible = False
        rbtn_Channels_41to48.Visible = False
        rbtn_Channels_49to56.Visible = False
        rbtn_Channels_57to64.Visible = False

        For ButtonID As Integer = 1 To 8
            pnl_T3_Channel(ButtonID).Visible = False
        Next
    End Sub

    Private Sub MainForm_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd

        rbtn_Channels_1to8.Visible = True
        rbtn_Channels_9to16.Visible = True
        rbtn_Channels_17to24.Visible = True
        rbtn_Channels_25to32.Visible = True
        rbtn_Channels_33to40.Visible = True
        rbtn_Channels_41to48.Visible = True
        rbtn_Channels_49to56.Visible = True
        rbtn_Channels_57to64.Visible = True

        For ButtonID As Integer = 1 To 8
            pnl_T3_Channel(ButtonID).Visible = True
        Next
    End Sub
#End Region

#Region " Show About Dialog "
    ''' <summary>
    ''' Clicking any of the three labels toggles the splash screen, which serves as the about
    ''' dialog, and gives it the default cursor.
    ''' </summary>
    Sub Show_AboutDialog_Click(sender As Object, e As EventArgs) Handles lblAudioPlaybackSystem.Click, lblTeatro.Click, lblBribeRix.Click
        If SplashScreen.Visible Then SplashScreen.Close() Else SplashScreen.Show()
        SplashScreen.Cursor = Cursors.Default
    End Sub
#End Region


End Class
