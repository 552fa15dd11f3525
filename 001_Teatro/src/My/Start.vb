' At startup, reads the saved interface language from the current user's registry options, sets
' the thread's UI culture and records the choice on the preferences form and in Teatro.Main.
' Holding Ctrl during launch also enables debug output and opens the system messages window pinned
' top-left, with every message category ticked.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.Threading

Namespace My
''' <summary>Startup class for Teatro</summary>
Partial Friend Class MyApplication

    Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Const REG_OPTIONS_PATH As String = "Software\BribeRix\Teatro 5\Options"
        ' Creating the key first means it exists before any read, and Close releases the handle
        ' that CreateSubKey returns.
        My.Computer.Registry.CurrentUser.CreateSubKey(REG_OPTIONS_PATH).Close()

        ' GetValue falls back to "English" when no Language value is stored, so a first run starts
        ' in English.
        Dim defaultlanguage As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & REG_OPTIONS_PATH, "Language", "English"))
        If defaultlanguage = "English" Then
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB")
            My.Forms.Preferences.rbtnEnglish.Checked = True
            Teatro.Main.UILanguage = "english"
        Else
            ' Any stored value other than exactly "English" selects German.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
            My.Forms.Preferences.rbtnDeutsch.Checked = True
            Teatro.Main.UILanguage = "deutsch"
        End If

        ' If STRG down, show System Messages
        If My.Computer.Keyboard.CtrlKeyDown Then
            ' Ctrl is checked only here at startup, so it must be held while the program launches.
            Teatro.Main.EnableDebugOutput = True

            My.Forms.SystemMessages.Show()
            My.Forms.SystemMessages.Top = 0
            My.Forms.SystemMessages.Left = 0
            My.Forms.SystemMessages.TopMost = True
            My.Forms.SystemMessages.chkAlwaysOnTop.Checked = True

            My.Forms.SystemMessages.mnuAudioEngine.Checked = True
            My.Forms.SystemMessages.mnuAudioEngineErrors.Checked = True
            My.Forms.SystemMessages.mnuSystem.Checked = True
            My.Forms.SystemMessages.mnuEnabled.Checked = True
            My.Forms.SystemMessages.mnuRemote.Checked = True

            My.Forms.SystemMessages.Refresh()
        End If
    End Sub

End Class
End Namespace
