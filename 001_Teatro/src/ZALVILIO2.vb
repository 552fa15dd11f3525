' Enforces the program's license at startup. SevLock_Check builds the licensing object, turns the
' machine's MAC addresses into digit-only IDs, and sets the object's user mode, data file and
' application ID. It then either runs the trial-day count or checks that the ID stored in the
' license matches one of this machine's IDs. Failures show a message in the current UI language,
' clear the stored user data and open the Preferences dialog with its option tabs hidden; if the
' user is still not registered when that dialog closes, the program ends. SevLock_LoadKeyFile
' handles a loaded key file, and the fill, tab and error helpers serve both paths. SevLock_Check
' must run first, because every other routine uses the object and the ID array it fills.
Option Strict Off
Option Explicit On

Module ZALVILIO2
	
	
	''' <summary>
	''' Licensing object shared by every routine in this module. Only SevLock_Check creates it, so
	''' any other routine called before that would work on Nothing.
	''' </summary>
	Private zalviLio As sevSoft.sevLock

	Private ReadOnly Property MacAddressList As List(Of String)

	Private ReadOnly Property ErrCode As sevSoft.sevLock.sevLockErrCode

	''' <summary>
	''' Trial length in days, compared with the object's DaysUsed. With DaysUsed = 12, the messages
	''' report 30 - 12 = 18 days left.
	''' </summary>
	Public Const Demolimit As Long = 30

	''' <summary>
	''' Digit-only IDs built from the MAC addresses, one per adapter. It starts with one slot so
	''' index 0 always exists. Index 0 is shown as the system ID and is the only entry a loaded key
	''' file is compared against.
	''' </summary>
	Dim MAC_Adress_ID(0) As String 'Changed to String
	''' <summary>
	''' Number of MAC addresses the licensing object reported. It is the loop bound when the stored
	''' license ID is compared at startup.
	''' </summary>
	Dim MAC_Adress_Count As Integer
    ''' <summary>
    ''' Set during the startup check when the license's stored ID equals one of the computed IDs.
    ''' </summary>
    Dim MAC_Adress_Found As Boolean
	
	'==============================================================================
	' Call this function from the forms 'Load', 'Activate' or 'Overactivate'
	' event right at the beginning. Specify a long password or string
	' of your own choice, but in any case it must be identical with the
	' password/string applied to the file 'rlemaker.exe'.
	'==============================================================================
	
	Public Sub SevLock_Check()
		
		' Any runtime error jumps to EH. There the current ErrCode is shown and the error is
		' reported under this routine's name.
		On Error GoTo EH
		
		Dim startPassword As String

		
		'check ID list
		
		'this password makes sure, that only this Teatro version uses the right keyfle. This file is now in a data file and encrypted!
		startPassword = "<SEVLOCK_START_PASSWORD>" 'this is the password for Teatro V5.2.1.3 and higher (that includes Name and adress in reports and the status to fade after selecting and clicking one time
		
		' The constructor can itself set ErrCode. The SevLock_Error call below shows any such
		' code, or returns silently on ErrNone.
		zalviLio = New sevSoft.sevLock(startPassword)
		
		SevLock_Error()


        ' Must follow construction, because the address list is read from the licensing object.
        Get_MAC_Adresses()


        '==============================================================================
        ' SevLock Userlevel
        '==============================================================================
        zalviLio.UserMode = sevSoft.sevLock.sevLockUserMode.Daily

        '==============================================================================
        ' SevLock Userlevel End users
        '==============================================================================
        zalviLio.DataFile = UsersCommonDocumentsBribeRixTeatro5Folder & "\" & "Teatro5Buffer.cfg"
		
        '==============================================================================
        ' SevLock Important:
        ' Call this function immediately in order to handle
        ' possible errors while setting 'UserMode' or 'DataFile'
        '==============================================================================
        If zalviLio.ErrCode <> 0 Then
            ' Showing the error before exiting gives the user a message box rather than a window
            ' that simply closes.
            SevLock_Error() 'Moved up so user gets an error message box first instead of blank window
            SevLock_Exit()
        End If
		
		'since I delete the entries on uninstall, I may get here even if the program runs the first time on a computer and not license file is existing yet!
		
		'==============================================================================
		' Here you have to fill in your application ID
		'==============================================================================

        zalviLio.AppId = "ROSTEATRO5"
		
		' SevLock_Error sets Expired for a system time change. The license dialog then gives the
		' user one chance to register, and the program exits if that fails.
		If zalviLio.ErrCode = sevSoft.sevLock.sevLockErrCode.ErrSystemTimeChanged Then
            SevLock_Error()
            SevLock_ShowLicenseDialog()
			If Not zalviLio.IsRegistered Then
				SevLock_Exit()
			End If
		Else
			If zalviLio.ErrCode <> 0 Then
                SevLock_Error()
            End If
        End If
		
		' Unregistered users run the trial. When the days used reach Demolimit, the trial is
		' marked expired and stays so. With DaysUsed = 30, Expired is set even though it was False
		' before.
		If Not zalviLio.IsRegistered Then
			' Check if the program is still in test mode
			' and the expiring days are reached
            If Not zalviLio.Expired And zalviLio.DaysUsed >= Demolimit Then
                zalviLio.Expired = True
            End If
			If zalviLio.Expired Then
                ' An expired trial gets the same treatment as a changed system time: message,
                ' license dialog, and exit if still not registered.
                If UILanguage = "english" Then
                    MessageBox.Show("The trial period has expired!", "Unregistered version", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Die Testperiode ist abgelaufen!", "Unregistrierte Version", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                SevLock_ShowLicenseDialog()
                If Not zalviLio.IsRegistered Then
                    SevLock_Exit()
                End If
			Else
                If UILanguage = "english" Then
                    ' The days left are computed inline for both the message box and the
                    ' Preferences status text.
                    MessageBox.Show("Teatro is not registered on this system!" & vbCrLf & "Number of days left for evaluation: " & Demolimit - zalviLio.DaysUsed, "Unregistered Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SevLock_FillInfoUnregistered((Demolimit - zalviLio.DaysUsed) & " day(s) left for evaluation!")
                Else
                    MessageBox.Show("Teatro ist auf diesem System noch nicht freigeschaltet!" & vbCrLf & "Anzahl Tage die noch zur Verfügung stehen: " & Demolimit - zalviLio.DaysUsed, "Unregistrierte Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SevLock_FillInfoUnregistered("Noch " & (Demolimit - zalviLio.DaysUsed) & " Tag(e) übrig zum ausprobieren!")
                End If
            End If
        Else
            If zalviLio.IsRegistered Then
                ' The user data must be loaded before UserData(6) is compared with the computed
                ' IDs.
                zalviLio.ReadUserData()

                MAC_Adress_Found = False

                ' A match with any adapter counts. If no addresses were found, the count is 0, the
                ' loop never runs and the license is treated as not matching.
                For i As Integer = 0 To (MAC_Adress_Count - 1) Step 1

                    If zalviLio.UserData(6) = MAC_Adress_ID(i) Then
                        MAC_Adress_Found = True
                        Exit For
                    End If

                Next

                If MAC_Adress_Found = False Then 'Something DID Go Wrong with e.g. the motheboard being exchanged or someone trying a keyfile from another computer. Show messagebox and remove license

                    If UILanguage = "english" Then
                        MessageBox.Show("There is an error with your Teatro license!" & vbCrLf & "Please contact R.O.S. Software.", "License problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SevLock_FillInfoRegistered("Teatro license corrupt!")
                    Else
                        MessageBox.Show("Ihre Teatro Lizenz ist fehlerhaft!" & vbCrLf & "Bitte kontaktieren Sie R.O.S. Software.", "Lizenzproblem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SevLock_FillInfoRegistered("Teatro Lizenz fehlerhaft!")
                    End If

                    ' Clears the stored license before the dialog opens, so a license that does
                    ' not match stays unregistered unless a new key file is loaded there.
                    SevLock_ResetLicenseData()
                    SevLock_ShowLicenseDialog()
                    If Not zalviLio.IsRegistered Then
                        SevLock_Exit()
                    End If

                Else

                    If UILanguage = "english" Then
                        SevLock_FillInfoRegistered("Teatro is registered on this system!")
                    Else
                        SevLock_FillInfoRegistered("Teatro ist auf diesem System freigeschaltet!")
                    End If

                End If
            End If
        End If
		
        Exit Sub
		
EH: 
		SevLock_Error()
        ReportError("SevLock_Check")

    End Sub
	
	''' <summary>
	''' Loads a key file chosen by the user and accepts it only if its stored ID equals this
	''' machine's first computed ID. On success it restores the option tabs; on a mismatch or a
	''' failed registration it clears the stored data. If the file cannot be read, the error code is
	''' shown instead.
	''' </summary>
	Public Sub SevLock_LoadKeyFile(ByVal Path As String)
		
		On Error GoTo EH
		
		If zalviLio.ReadKeyFile(Path, False) Then
			
			zalviLio.ReadUserData()
			
			' Only MAC_Adress_ID(0) is compared here. The startup check accepts a match with any
			' adapter.
			If zalviLio.UserData(6) <> MAC_Adress_ID(0) Then
                ' Writes both IDs to the system messages so the mismatch can be seen later.
                SystemMessages.AddSystemMessage("License ID Error!", "System")
                SystemMessages.AddSystemMessage("Computer ID is: " & MAC_Adress_ID(0), "System")
                SystemMessages.AddSystemMessage("ID in license file is: " & zalviLio.UserData(6), "System")

                If UILanguage = "english" Then
                    MessageBox.Show("Your system ID does not match the system ID in the keyfile!" & vbCrLf & "Teatro can not be registered on this system!", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Ihre System ID passt nicht zu der System ID in der Key Datei!" & vbCrLf & "Teatro kann auf diesem System nicht registriert werden!", "Lizensierungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Overwrites the user data loaded from the rejected file, and the status box then
                ' shows "---".
                SevLock_ResetLicenseData()
                SevLock_FillInfoUnregistered("---")
            Else
                If zalviLio.IsRegistered Then

                    If UILanguage = "english" Then
                        SevLock_FillInfoRegistered("Teatro is registered on this System!")
                        MessageBox.Show("Software registration successful!", "Licensing Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        SevLock_FillInfoRegistered("Teatro ist auf diesem System freigeschaltet!")
                        MessageBox.Show("Software Freischaltung erfolgreich!", "Lizensierungsinformation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    ' Brings back the tabs that SevLock_ShowLicenseDialog removed, so the full
                    ' Preferences dialog is available right after registering.
                    SevLock_ShowAllOptionTabs()
                Else
                    If UILanguage = "english" Then
                        MessageBox.Show("Teatro cold not be registered with this keyfile!", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Teatro konnte mit dieser Key Datei nicht registriert werden!", "Lizensierungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    SevLock_ResetLicenseData()
                    SevLock_FillInfoUnregistered("---")
                End If
			End If
        Else
            ' ReadKeyFile returned False, so its ErrCode is turned into a user message.
            SevLock_Error()
		End If
		
        Exit Sub


EH:
        ' Runtime errors are only reported here. No license error box is shown.
        ReportError("SevLock_LoadKeyFile")

    End Sub
	
	''' <summary>
	''' Clears the stored user data and then writes "---" into the fields that the FillInfo routines
	''' display, so the Preferences license boxes show placeholders. SaveUserData persists this
	''' through the licensing object.
	''' </summary>
	Public Sub SevLock_ResetLicenseData()
		
		
		zalviLio.ClearUserData()
        zalviLio.UserData(0) = "---"
        zalviLio.UserData(1) = "---"
        zalviLio.UserData(2) = "---"
        zalviLio.UserData(3) = "---"
        zalviLio.UserData(4) = "---"
        zalviLio.UserData(9) = "---"
		zalviLio.SaveUserData()
		
	End Sub
	
	''' <summary>
	''' Hides the option tabs, marks the status as an expired trial and shows Preferences modally.
	''' Callers then check IsRegistered again after the dialog closes. Errors in any step are
	''' skipped so that the dialog still opens.
	''' </summary>
	Public Sub SevLock_ShowLicenseDialog()
        On Error Resume Next
		
		SevLock_HideAllOptionTabs()
        If UILanguage = "english" Then
            SevLock_FillInfoUnregistered("The trial period has expired!")
        Else
            SevLock_FillInfoUnregistered("Der Testzeitraum ist abgelaufen!")
        End If
		
		' Modal call, so SevLock_Check stays at this point until the user closes Preferences.
		Preferences.ShowDialog()
		
	End Sub
	
	''' <summary>
	''' Restores the option tabs in a fixed order, index 0 to 12, which sets their order in the
	''' dialog.
	''' </summary>
	Public Sub SevLock_ShowAllOptionTabs()
		
		On Error GoTo EH
		
		' More than one page means the tabs are already present. Without this check, calling it
		' twice would insert the same pages again.
		If Preferences.tabPreferences.TabPages.Count > 1 Then
			Exit Sub
		End If
		
		Preferences.tabPreferences.TabPages.Insert(0, Preferences.tabGlobal)
		Preferences.tabPreferences.TabPages.Insert(1, Preferences.tabAudioEngine)
		Preferences.tabPreferences.TabPages.Insert(2, Preferences.tabOutputDevice)
		Preferences.tabPreferences.TabPages.Insert(3, Preferences.tabAdvanced)
		Preferences.tabPreferences.TabPages.Insert(4, Preferences.tabTRRemotes)
		Preferences.tabPreferences.TabPages.Insert(5, Preferences.tabTD1Display)
		Preferences.tabPreferences.TabPages.Insert(6, Preferences.tabXKeysRemotes)
		Preferences.tabPreferences.TabPages.Insert(7, Preferences.tabJLCRemotes)
		Preferences.tabPreferences.TabPages.Insert(8, Preferences.tabTouchscreen)
		Preferences.tabPreferences.TabPages.Insert(9, Preferences.tabGPIO)
		Preferences.tabPreferences.TabPages.Insert(10, Preferences.tabMidiSetup)
		Preferences.tabPreferences.TabPages.Insert(11, Preferences.tabLogging)
		Preferences.tabPreferences.TabPages.Insert(12, Preferences.tabFolders)
		
' Errors jump here and the routine returns quietly, leaving whatever pages were inserted before
' the error.
EH: 
	End Sub
	
	''' <summary>
	''' Removes every option tab so that Preferences shows only pages not listed here. The page
	''' count then drops back to the level SevLock_ShowAllOptionTabs uses to decide it must reinsert
	''' them.
	''' </summary>
	Public Sub SevLock_HideAllOptionTabs()
		
		On Error GoTo EH
		
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabGlobal)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabAudioEngine)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabOutputDevice)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabGPIO)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabMidiSetup)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabXKeysRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabTRRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabJLCRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabTD1Display)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabTouchscreen)
        Preferences.tabPreferences.TabPages.Remove(Preferences.tabLogging)
        Preferences.tabPreferences.TabPages.Remove(Preferences.tabFolders)
        Preferences.tabPreferences.TabPages.Remove(Preferences.tabAdvanced)
		
EH: 
	End Sub
	
	''' <summary>
	''' Copies user data fields 0 to 4 into the license text boxes and shows MAC_Adress_ID(0) as the
	''' system ID. The key box shows UserData(9) followed by UserData(6) in parentheses.
	''' </summary>
	Public Sub SevLock_FillInfoRegistered(ByVal status As String)
		'this moves the license information to the preferences tab even between registered and unregistered

        Preferences.txtLicenseUserName.Text = zalviLio.UserData(0)
        Preferences.txtLicenseCompany.Text = zalviLio.UserData(1)
        Preferences.txtLicenseAdress.Text = zalviLio.UserData(2)
        Preferences.txtLicensePostalCode.Text = zalviLio.UserData(3)
        Preferences.txtLicenseCity.Text = zalviLio.UserData(4)
		Preferences.txtLicenseSystemID.Text = MAC_Adress_ID(0)
        Preferences.txtLicenseKey.Text = zalviLio.UserData(9) & " (" & zalviLio.UserData(6) & ")"
        Preferences.txtLicenseStatus.Text = status
		
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' Same as SevLock_FillInfoRegistered, except that the key box shows only UserData(9).
	''' </summary>
	Public Sub SevLock_FillInfoUnregistered(ByVal status As String)
		
        Preferences.txtLicenseUserName.Text = zalviLio.UserData(0)
        Preferences.txtLicenseCompany.Text = zalviLio.UserData(1)
        Preferences.txtLicenseAdress.Text = zalviLio.UserData(2)
        Preferences.txtLicensePostalCode.Text = zalviLio.UserData(3)
        Preferences.txtLicenseCity.Text = zalviLio.UserData(4)
		Preferences.txtLicenseSystemID.Text = MAC_Adress_ID(0)
        Preferences.txtLicenseKey.Text = zalviLio.UserData(9)
        Preferences.txtLicenseStatus.Text = status
		
		Exit Sub
		
	End Sub
	
	
	''' <summary>
	''' Logs the address count and converts each MAC address into a digit-only ID. With no
	''' addresses, slot 0 holds an error text and the key file button is disabled, so no key file
	''' can be loaded.
	''' </summary>
	Public Sub Get_MAC_Adresses()
		
		Dim Addresses As List(Of String) = zalviLio.MacAddressList
		
		MAC_Adress_Count = zalviLio.MacAddressList.Count
		SystemMessages.AddSystemMessage("MAC Adresses found: " & MAC_Adress_Count.ToString, "System")
		
		If MAC_Adress_Count = 0 Then
            If UILanguage = "english" Then
                MAC_Adress_ID(0) = "ID Error!"
            Else
                MAC_Adress_ID(0) = "ID Fehler!"
            End If
            Preferences.btnLoadLicenseKey.Enabled = False
        Else
            ' Grows the array to one slot per address. Preserve keeps slot 0 as it is until the
            ' loop overwrites it.
            ReDim Preserve MAC_Adress_ID(MAC_Adress_Count - 1)
            Dim I As Integer = 0

            For Each Adress As String In Addresses
                'reformat address
                MAC_Adress_ID(I) = ""
                If Adress <> "" Then
                    For J As Integer = 0 To (Adress.Count - 1) Step 1
                        ' Each hex digit becomes one decimal digit: 0-9 stay as they are and A-F
                        ' become 1-6. Any other character, such as a separator, is dropped. For
                        ' example, "00-1A-FF" becomes "001166".
                        Select Case UCase(Adress.Substring(J, 1)) 'Changes adress to letter with a 1:1 nummeric relation to the HEX value. This is because i will place the next 20 characters in a cell
                            Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"  'For Numbers use normal numbers
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & Adress.Substring(J, 1)
                            Case "A" 'A will become 1
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "1"
                            Case "B" 'B will become 2
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "2"
                            Case "C" 'C will become 3
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "3"
                            Case "D" 'D will become 4
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "4"
                            Case "E" 'E will become 5
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "5"
                            Case "F" 'F will become 6
                                MAC_Adress_ID(I) = MAC_Adress_ID(I) & "6"
                        End Select
                    Next
                End If
                ' Logs the raw address next to its converted ID for each adapter.
                SystemMessages.AddSystemMessage("MAC Adress " & I.ToString & ": " & Adress.ToString & " (" & MAC_Adress_ID(I) & ")", "System")
                I += 1
            Next Adress
        End If

    End Sub
	
	''' <summary>
	''' Converts the object's current ErrCode into a message in the UI language and shows it.
	''' ErrNone returns without showing anything.
	''' </summary>
	Public Sub SevLock_Error()
		
		Dim engMsg As String
		Dim gerMsg As String
		
        engMsg = ""
        gerMsg = ""

        Select Case zalviLio.ErrCode
            Case sevSoft.sevLock.sevLockErrCode.ErrNone
                Exit Sub
            Case sevSoft.sevLock.sevLockErrCode.ErrInvalidLicense
                engMsg = "Invalid or no developer license!"
                gerMsg = "Ungültige oder keine Developer-Lizenz !"
            Case sevSoft.sevLock.sevLockErrCode.ErrNoAppId
                engMsg = "Application ID not set!"
                gerMsg = "Es wurde noch keine Application-ID festgelegt!"
            Case sevSoft.sevLock.sevLockErrCode.ErrIncompleteUserData
                engMsg = "No user data or data insufficient!"
                gerMsg = "Es wurden keine oder unzureichende" & vbCrLf & "User-Daten übergeben!"
            Case sevSoft.sevLock.sevLockErrCode.ErrWriteUserData
                engMsg = "User registration data could not be saved!"
                gerMsg = "User-Registrierdaten konnten nicht gespeichert werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrDeleteUserData
                engMsg = "User registration data could not be removed!"
                gerMsg = "User-Registrierdaten konnten nicht gelöscht werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrSystemTimeChanged
                engMsg = "The system time has been changed!" & vbCrLf & "The evaluation period will end now!"
                gerMsg = "Das Systemdatum wurde zurückgesetzt!" & vbCrLf & "Die Testzeit wird beendet!"
                ' Marking the trial expired here is what makes the caller's later Expired and
                ' IsRegistered checks end the trial after a clock change.
                zalviLio.Expired = True
            Case sevSoft.sevLock.sevLockErrCode.ErrNoMoreTrialRestart
                engMsg = "Reset function can not be executed" & vbCrLf & "because 'MaxRestart' is reached!"
                gerMsg = "Reset-Funktion kann nicht mehr aufgerufen" & vbCrLf & "werden, da 'MaxRestart' bereits erreicht!"
            Case sevSoft.sevLock.sevLockErrCode.ErrFileNotFound
                engMsg = "File not found or access denied!"
                gerMsg = "Datei existiert nicht oder Zugriff verweigert!"
            Case sevSoft.sevLock.sevLockErrCode.ErrNoUserDataInFile
                engMsg = "License file does not contain valid user data!"
                gerMsg = "Lizenzdatei enthält keine oder" & vbCrLf & "nicht entschlüsselbare Benutzerdaten!"
            Case sevSoft.sevLock.sevLockErrCode.ErrDeleteLicenseFile
                engMsg = "License file could not be deleted" & vbCrLf & "due to an access error!"
                gerMsg = "Lizenzdatei konnte wegen eines" & vbCrLf & "Zugriffsfehlers nicht gelöscht werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrInvalidIndex
                engMsg = "An invalid index value was used" & vbCrLf & "while calling the UserCounter function!"
                gerMsg = "Beim Aufruf der UserCounter-Funktionen haben" & vbCrLf & "Sie einen ungültigen Indexwert angegeben!"
            Case sevSoft.sevLock.sevLockErrCode.ErrApplicationAlreadySet
                engMsg = "Application-ID already set!"
                gerMsg = "Aplication-Id bereits vergeben!"
            Case sevSoft.sevLock.sevLockErrCode.ErrRegistryError
                engMsg = "Registry or file access error!"
                gerMsg = "Registry oder Datei Zugriffsfehler!"
            Case sevSoft.sevLock.sevLockErrCode.ErrReadFromUrl
                engMsg = "The license file could not be loaded from URL!"
                gerMsg = "Die Lizenzdatei konnte nicht von der URL geladen werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrMemoryData
                engMsg = "Memory data could not be read properly!"
                gerMsg = "Die Speicherdaten konnten nicht korrekt gelesen werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrSerialNumber
                engMsg = "Serialnumber could not be read from drive!"
                gerMsg = "Die Seriennummer konnte nicht von dem Laufwerk gelesen werden!"
            Case sevSoft.sevLock.sevLockErrCode.ErrUnknown
                engMsg = "Unknown error!"
                gerMsg = "Unbekannter Fehler!"
            Case sevSoft.sevLock.sevLockErrCode.ErrNoLicense
        End Select
		
        ' Any code other than ErrNone reaches this message box, including codes that set no text
        ' above.
        If UILanguage = "english" Then
            MessageBox.Show(engMsg, "License Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show(gerMsg, "Lizenz Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
	
	''' <summary>
	''' Sets the shared ForceProgramEnd flag and then ends the message loop of the current thread.
	''' </summary>
	Public Sub SevLock_Exit()

        ForceProgramEnd = True
        Application.ExitThread()

	End Sub
End Module
