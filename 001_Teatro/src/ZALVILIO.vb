' Decides at startup whether the program may run, using the sevLock library: it checks the
' library, opens its data file, starts it with an application ID, then branches on registration
' state to enforce a trial limit or to match a registered license against this machine's network
' adapter IDs. Get_MAC_Adresses fills module-level arrays that SevLock_Check, SevLock_LoadKeyFile
' and both ShowInfo routines read, so it must run before them. License data and status go into
' text boxes on the Preferences form, whose option tabs are removed while the license dialog is
' shown and put back after a key file loads successfully. Text is English when Main.UILanguage is
' "english" and German for any other value.
Option Strict Off
Option Explicit On
Module ZALVILIO

	''' <summary>
	''' Trial length in days, compared with sevLock_DaysUsed; the days left are shown as Demolimit
	''' minus days used, e.g. 30 - 12 = 18.
	''' </summary>
	Public Const Demolimit As Long = 30
	
	''' <summary>
	''' Digit-only system IDs built by Get_MAC_Adresses, one per adapter; declared with one element
	''' so index 0 exists for the error text when no adapter is found.
	''' </summary>
	Private MAC_Adress(0) As String
	''' <summary>
	''' Adapter count from the library; when it is zero, the registered-license loop in
	''' SevLock_Check runs no iterations.
	''' </summary>
	Private MAC_Adress_Count As Integer = 0
	''' <summary>
	''' Cleared before each search in SevLock_Check, so a match from an earlier call cannot carry
	''' over.
	''' </summary>
	Private MAC_Adress_Found As Boolean = False

    ' SevLock
    Public Sub SevLock_Check()

        ' Must run first, because the registered branch and the info routines below read
        ' MAC_Adress.
        Get_MAC_Adresses()

        sevLock_Init("Alex Sample", "Stagehand Works", SevLock_GetLicKey)
        ' Parses as (VerifyDLL result = expected string) = False, so the branch runs when the
        ' returned string differs.
        If sevLock_VerifyDLL() = "F9B-42-CD18F" = False Then
            If Main.UILanguage = "english" Then
                MessageBox.Show("Invalid sevLock.DLL !!!", "License DLL Problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Ungültige sevLock.DLL !!!", "Lizenz DLL Problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Call SevLock_Exit()
        End If
        ' A return other than 1 is failure; SevLock_Error reads the library's last error code to
        ' explain it.
        If sevLock_SetDataFile(UsersCommonDocumentsBribeRixTeatro4Folder & "\Teatro4Buffer.cfg") <> 1 Then
            Call SevLock_Error()
            Call SevLock_Exit()
        End If
        ' If startup fails, the license dialog lets the user load a key file, and exit is
        ' requested only if the program is still unregistered afterwards.
        If sevLock_StartUp("ROSTEATRO4") <> 1 Then
            Call SevLock_Error()
            Call SevLock_ShowLicenseDialog()
            If sevLock_IsRegistered() = 0 Then
                Call SevLock_Exit()
            End If
        End If
        ' Registration is queried again here because the dialog above may have changed it.
        Select Case sevLock_IsRegistered()
            Case 0 'not registered
                ' Marks the trial expired once days used reaches the limit, e.g. 30 of 30; the
                ' HasExpired = 0 test avoids setting it again. VB's And evaluates both calls.
                If sevLock_HasExpired() = 0 And sevLock_DaysUsed() >= Demolimit Then sevLock_SetExpired(1)
                If sevLock_HasExpired() = 1 Then 'expired
                    If Main.UILanguage = "english" Then
                        MessageBox.Show("The trial period has expired!", "Unregistered version", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Die Testperiode ist abgelaufen!", "Unregistrierte Version", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    ' Gives the user a chance to load a key file before exit is requested.
                    SevLock_ShowLicenseDialog()
                    If sevLock_IsRegistered() = 0 Then
                        Call SevLock_Exit()
                        Exit Sub
                    End If
                Else
                    ' Because the line above expires the trial at 30 or more days, this branch
                    ' shows 30 minus days used, from 1 to 30.
                    If Main.UILanguage = "english" Then
                        MessageBox.Show("Teatro is not registered on this system!" & ChrW(13) & ChrW(10) & "Number of days left for evaluation: " & CStr(Demolimit - sevLock_DaysUsed()), "Unregistered Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        SevLock_ShowInfoUnregistered(CStr(Demolimit - sevLock_DaysUsed()) & " day(s) left for evaluation!")
                    Else
                        MessageBox.Show("Teatro ist auf diesem System noch nicht freigeschaltet!" & ChrW(13) & ChrW(10) & "Anzahl Tage die noch zur Verfügung stehen: " & CStr(Demolimit - sevLock_DaysUsed()), "Unregistrierte Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call SevLock_ShowInfoUnregistered("Noch " & CStr(Demolimit - sevLock_DaysUsed()) & " Tag(e) übrig zum ausprobieren!")
                    End If
                End If
            Case 1 'registered
                ' User data must be read from the library before GetUserData returns the stored
                ' fields.
                Call sevLock_ReadUserData()
                MAC_Adress_Found = False
                For i As Integer = 0 To MAC_Adress_Count - 1
                    ' A registered license stores a system ID in UserOtherInfo; matching any one
                    ' adapter's converted ID is enough.
                    If sevLock_GetUserData(eUserData.UserOtherInfo) = MAC_Adress(i) Then
                        MAC_Adress_Found = True
                        Exit For
                    End If
                Next i
                ' No match does not end the program: it shows an error and marks the status text
                ' as corrupt, and registration stays as it is.
                If MAC_Adress_Found = False Then
                    If Main.UILanguage = "english" Then
                        MessageBox.Show("There is an error with your Teatro license!" & ChrW(13) & ChrW(10) & "Please contact Stagehand Works.", "License problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Call SevLock_ShowInfoRegistered("Teatro license corrupt!")
                    Else
                        MessageBox.Show("Ihre Teatro Lizenz ist fehlerhaft!" & ChrW(13) & ChrW(10) & "Bitte kontaktieren Sie Stagehand Works.", "Lizenzproblem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Call SevLock_ShowInfoRegistered("Teatro Lizenz fehlerhaft!")
                    End If
                Else
                    If Main.UILanguage = "english" Then
                        Call SevLock_ShowInfoRegistered("Teatro is registered on this system!")
                    Else
                        Call SevLock_ShowInfoRegistered("Teatro ist auf diesem System freigeschaltet!")
                    End If
                End If
        End Select

    End Sub
	
	''' <summary>
	''' Loads a key file chosen by the user and compares its system ID with MAC_Adress(0), the first
	''' adapter only, before reporting the registration result.
	''' </summary>
	Public Sub SevLock_LoadKeyFile(ByVal Path As String)
		
		' Runtime errors jump to ErrHandler, which reports them under this routine's name.
		On Error GoTo ErrHandler
		
		If sevLock_ReadKeyFile(Path, 0) = 1 Then
			
			Call sevLock_ReadUserData()
			' On a mismatch the stored user fields are overwritten and saved, then the dialog
			' shows them as unregistered.
			If sevLock_GetUserData(eUserData.UserOtherInfo) <> MAC_Adress(0) Then
				If Main.UILanguage = "english" Then
					MessageBox.Show("Your system ID does not match the system ID in the keyfile!" & ChrW(13) & ChrW(10) & "Teatro can not be registered on this system!", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Call SevLock_ResetLicenseData()
					Call SevLock_ShowInfoUnregistered("---")
				Else
					MessageBox.Show("Ihre System ID passt nicht zu der System ID in der Key Datei!" & ChrW(13) & ChrW(10) & "Teatro kann auf diesem System nicht registriert werden!", "Lizensierungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Call SevLock_ResetLicenseData()
					Call SevLock_ShowInfoUnregistered("---")
				End If
				Exit Sub
			End If
			
			' Even with a matching system ID, the library decides whether the key actually
			' registered the program.
			If sevLock_IsRegistered() = 0 Then
				If Main.UILanguage = "english" Then
					MessageBox.Show("Teatro cold not be registered with this keyfile!", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					MessageBox.Show("Teatro konnte mit dieser Key Datei nicht registriert werden!", "Lizensierungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
				Call SevLock_ResetLicenseData()
				Call SevLock_ShowInfoUnregistered("---")
				Exit Sub
			Else
				If Main.UILanguage = "english" Then
					Call SevLock_ShowInfoRegistered("Teatro is registered on this System!")
					MessageBox.Show("Software registration successful!", "Licensing Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					Call SevLock_ShowInfoRegistered("Teatro ist auf diesem System freigeschaltet!")
					MessageBox.Show("Software Freischaltung erfolgreich!", "Lizensierungsinformation", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End If
			
			' Restores the tabs removed by SevLock_ShowLicenseDialog; only reached on success,
			' since every failure path exits first.
			Call SevLock_ShowAllOptionTabs()
			
		Else
			
			' The read failed; SevLock_Error shows the library's last error code as a message.
			Call SevLock_Error()
			Exit Sub
			
		End If
		
		Exit Sub
ErrHandler: 
		ReportError("SevLock_LoadKeyFile")
		
	End Sub
	
	''' <summary>
	''' Copies the library's stored user fields into the Preferences license boxes; the system ID
	''' shown is this machine's first converted adapter ID, not the stored one.
	''' </summary>
	Public Sub SevLock_ShowInfoUnregistered(ByVal status As String)
		
		Preferences.txtLicenseUserName.Text = sevLock_GetUserData(eUserData.UserName)
		Preferences.txtLicenseCompany.Text = sevLock_GetUserData(eUserData.UserCompany)
		Preferences.txtLicenseAdress.Text = sevLock_GetUserData(eUserData.UserAddress)
		Preferences.txtLicensePostalCode.Text = sevLock_GetUserData(eUserData.UserPostalcode)
		Preferences.txtLicenseCity.Text = sevLock_GetUserData(eUserData.UserCity)
		Preferences.txtLicenseSystemID.Text = MAC_Adress(0)
		Preferences.txtLicenseKey.Text = sevLock_GetUserData(eUserData.UserKey)
		Preferences.txtLicenseStatus.Text = status
		
	End Sub
	
	Public Sub SevLock_ShowInfoRegistered(ByVal status As String)
		
		Preferences.txtLicenseUserName.Text = sevLock_GetUserData(eUserData.UserName)
		Preferences.txtLicenseCompany.Text = sevLock_GetUserData(eUserData.UserCompany)
		Preferences.txtLicenseAdress.Text = sevLock_GetUserData(eUserData.UserAddress)
		Preferences.txtLicensePostalCode.Text = sevLock_GetUserData(eUserData.UserPostalcode)
		Preferences.txtLicenseCity.Text = sevLock_GetUserData(eUserData.UserCity)
		Preferences.txtLicenseSystemID.Text = MAC_Adress(0)
		' Unlike the unregistered view, the key box also shows the system ID stored in the
		' license, in parentheses after the key.
		Preferences.txtLicenseKey.Text = sevLock_GetUserData(eUserData.UserKey) & " (" & sevLock_GetUserData(eUserData.UserOtherInfo) & ")"
		Preferences.txtLicenseStatus.Text = status
		
	End Sub
	
	Public Function SevLock_GetLicKey() As String
		Return "YOUR-SEVLOCK-LICENSE-KEY"
	End Function
	
	''' <summary>
	''' Errors here are ignored, so a tab that cannot be removed or a failed dialog does not stop
	''' the caller. The status always reads as trial expired, including when reached after a failed
	''' startup. ShowDialog blocks until the form closes, which is why callers check IsRegistered
	''' afterwards.
	''' </summary>
	Public Sub SevLock_ShowLicenseDialog()
		
		On Error Resume Next
		
		Call SevLock_HideAllOptionTabs()
		
		If Main.UILanguage = "english" Then
			Call SevLock_ShowInfoUnregistered("The trial period has expired!")
		Else
			Call SevLock_ShowInfoUnregistered("Der Testzeitraum ist abgelaufen!")
		End If
		
		Preferences.ShowDialog()
		
	End Sub
	
	''' <summary>
	''' Writes "---" into user data slots 0 to 4 and 9 and saves them, so the text boxes then show
	''' placeholders instead of the rejected key's data.
	''' </summary>
	Public Sub SevLock_ResetLicenseData()
		
		Call sevLock_SetUserData(0, "---")
		Call sevLock_SetUserData(1, "---")
		Call sevLock_SetUserData(2, "---")
		Call sevLock_SetUserData(3, "---")
		Call sevLock_SetUserData(4, "---")
		Call sevLock_SetUserData(9, "---")
		Call sevLock_SaveUserData()
		
	End Sub
	
	''' <summary>
	''' Removes twelve named pages; any page not listed stays, which SevLock_ShowAllOptionTabs
	''' relies on when it counts pages.
	''' </summary>
	Public Sub SevLock_HideAllOptionTabs()
		
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabGlobal)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabAudioEngine)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabOutputDevice)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabGPIO)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabMidiSetup)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabXKeysRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabTRRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabJLCRemotes)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabDisplay)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabTouchscreen)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabLogging)
		Preferences.tabPreferences.TabPages.Remove(Preferences.tabFolders)
		
	End Sub
	
	Public Sub SevLock_ShowAllOptionTabs()
		
		On Error GoTo ErrHandler
		
		' One page or fewer means the tabs are hidden; when they are already shown, inserting is
		' skipped. Indexes 0 to 11 rebuild the order, with the remaining page last.
		If Preferences.tabPreferences.TabPages.Count <= 1 Then
			Preferences.tabPreferences.TabPages.Insert(0, Preferences.tabGlobal)
			Preferences.tabPreferences.TabPages.Insert(1, Preferences.tabAudioEngine)
			Preferences.tabPreferences.TabPages.Insert(2, Preferences.tabOutputDevice)
			Preferences.tabPreferences.TabPages.Insert(3, Preferences.tabGPIO)
			Preferences.tabPreferences.TabPages.Insert(4, Preferences.tabMidiSetup)
			Preferences.tabPreferences.TabPages.Insert(5, Preferences.tabXKeysRemotes)
			Preferences.tabPreferences.TabPages.Insert(6, Preferences.tabTRRemotes)
			Preferences.tabPreferences.TabPages.Insert(7, Preferences.tabJLCRemotes)
			Preferences.tabPreferences.TabPages.Insert(8, Preferences.tabDisplay)
			Preferences.tabPreferences.TabPages.Insert(9, Preferences.tabTouchscreen)
			Preferences.tabPreferences.TabPages.Insert(10, Preferences.tabLogging)
			Preferences.tabPreferences.TabPages.Insert(11, Preferences.tabFolders)
		End If
		
' Normal execution also falls through to this label, so any error during insertion is dropped
' without a message.
ErrHandler: 
		
	End Sub
	
	''' <summary>
	''' Maps the library's last error code to a message in the UI language; ErrorCode_None returns
	''' without showing anything.
	''' </summary>
	Public Sub SevLock_Error()
		
		Dim ErrorMessageEnglish, ErrorMessageGerman As String
		Dim e_ErrorCode As eErrorCode
		
		ErrorMessageEnglish = ""
		ErrorMessageGerman = ""
		
		e_ErrorCode = sevLock_LastErrorCode()
		
		Select Case e_ErrorCode
			Case eErrorCode.ErrorCode_NoDevLicense
				ErrorMessageEnglish = "No developer license or invalid data" & ChrW(13) & ChrW(10) & "while calling the initialize procedure!"
				ErrorMessageGerman = "Sie besitzen keine Developer-Lizenz bzw." & ChrW(13) & ChrW(10) & "es wurden ungültige Daten beim Init-Aufruf angegeben!"
			Case eErrorCode.ErrorCode_NoInit
				ErrorMessageEnglish = "The init function was not called" & ChrW(13) & ChrW(10) & "or the function call was wrong!"
				ErrorMessageGerman = "Die Init-Funktion wurde noch nicht aufgerufen" & ChrW(13) & ChrW(10) & "oder der Aufruf war fehlerhaft!"
			Case eErrorCode.ErrorCode_NoAppID
				ErrorMessageEnglish = "Application ID not set!"
				ErrorMessageGerman = "Es wurde noch keine Application-ID festgelegt!"
			Case eErrorCode.ErrorCode_MissingUserData
				ErrorMessageEnglish = "No user data or data insufficient (SetUserData)!"
				ErrorMessageGerman = "Es wurden keine oder unzureichende" & ChrW(13) & ChrW(10) & "User-Daten übergeben (SetUserData)!"
			Case eErrorCode.ErrorCode_SaveReg
				ErrorMessageEnglish = "User registration data could not be saved!"
				ErrorMessageGerman = "User-Registrierdaten konnten nicht gespeichert werden!"
			Case eErrorCode.ErrorCode_DeleteReg
				ErrorMessageEnglish = "User registration data could not be removed!"
				ErrorMessageGerman = "User-Registrierdaten konnten nicht gelöscht werden!"
			Case eErrorCode.ErrorCode_WrongDate
				ErrorMessageEnglish = "The system time has been changed!" & ChrW(13) & ChrW(10) & "The evaluation period will end now!"
				ErrorMessageGerman = "Das Systemdatum wurde zurückgesetzt!" & ChrW(13) & ChrW(10) & "Die Testzeit wird beendet!"
				' A reset system clock also marks the trial expired, so evaluation ends on that
				' error.
				Call sevLock_SetExpired(1)
			Case eErrorCode.ErrorCode_RestartExceeded
				ErrorMessageEnglish = "Reset function can not be executed," & ChrW(13) & ChrW(10) & "because 'MaxRestart' is reached!"
				ErrorMessageGerman = "Reset-Funktion kann nicht mehr aufgerufen" & ChrW(13) & ChrW(10) & "werden, da 'MaxRestart' bereits erreicht!"
			Case eErrorCode.ErrorCode_InvalidFile
				ErrorMessageEnglish = "File not found or access denied!"
				ErrorMessageGerman = "Datei existiert nicht oder Zugriff verweigert!"
			Case eErrorCode.ErrorCode_NoUserData
				ErrorMessageEnglish = "License file does not contain any user data!"
				ErrorMessageGerman = "Lizenzdatei enthält keine oder" & ChrW(13) & ChrW(10) & "nicht entschlüsselbare Userdaten!"
			Case eErrorCode.ErrorCode_DeleteFile
				ErrorMessageEnglish = "License file could not be deleted" & ChrW(13) & ChrW(10) & "due to access error!"
				ErrorMessageGerman = "Lizenzdatei konnte aufgrund eines" & ChrW(13) & ChrW(10) & "Zugriffsfehlers nicht gelöscht werden!"
			Case eErrorCode.ErrorCode_BadIndex
				ErrorMessageEnglish = "While calling the UserCounter function," & ChrW(13) & ChrW(10) & "an invalid index value was used!"
				ErrorMessageGerman = "Beim Aufruf der UserCounter-Funktionen haben" & ChrW(13) & ChrW(10) & "Sie einen ungültigen Indexwert angegeben!"
			Case eErrorCode.ErrorCode_Unknown
				ErrorMessageEnglish = "Unknown error!"
				ErrorMessageGerman = "Unbekannter Fehler!"
			Case eErrorCode.ErrorCode_None
				Exit Sub
		End Select
		
		If Main.UILanguage = "english" Then
			MessageBox.Show(ErrorMessageEnglish, "License Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			MessageBox.Show(ErrorMessageGerman, "Lizenz Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
		
	End Sub
	
	''' <summary>
	''' Sets Main.ForceProgramEnd and ends this thread's message loop with Application.ExitThread;
	''' the call returns normally to its caller.
	''' </summary>
	Public Sub SevLock_Exit()
		
		Main.ForceProgramEnd = True
		Application.ExitThread()
		
	End Sub
	
	Public Sub Get_MAC_Adresses()
		
		' Enumeration must happen before sevLock_MacAddress(i) returns an address for each index
		' below the count.
		MAC_Adress_Count = sevLock_EnumMacAddresses()
		
		' Zero adapters leaves the one-element array holding only the localised error text.
		If MAC_Adress_Count = 0 Then
			If Main.UILanguage = "english" Then
				MAC_Adress(0) = "ID Error!"
			Else
				MAC_Adress(0) = "ID Fehler!"
			End If
			Exit Sub
		End If

        ' Resizes to one entry per adapter; each entry is cleared in the loop below before being
        ' built.
        ReDim Preserve MAC_Adress(MAC_Adress_Count - 1)
		
		For i As Integer = 0 To MAC_Adress_Count - 1
			
			MAC_Adress(i) = ""
			
			If sevLock_MacAddress(i) <> "" Then
				For k As Integer = 0 To sevLock_MacAddress(i).Count - 1
					
					' Digits are kept, hex letters A to F become 1 to 6, and separators are
					' dropped, e.g. "00-1A-2F" becomes "001126". As a result A and 1 give the same
					' digit.
					Select Case UCase(sevLock_MacAddress(i).Substring(k, 1))
						Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
							MAC_Adress(i) &= sevLock_MacAddress(i).Substring(k, 1)
						Case "A"
							MAC_Adress(i) &= "1"
						Case "B"
							MAC_Adress(i) &= "2"
						Case "C"
							MAC_Adress(i) &= "3"
						Case "D"
							MAC_Adress(i) &= "4"
						Case "E"
							MAC_Adress(i) &= "5"
						Case "F"
							MAC_Adress(i) &= "6"
					End Select
					
				Next k
			End If
		Next i
		
	End Sub
End Module
