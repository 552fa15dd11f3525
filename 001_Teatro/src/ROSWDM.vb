' Enumerates WDM output devices through MainForm.ADJS and routes player channels to a device by
' name. For each slot it keeps the hardware name with an original name, a display name and a
' visibility flag. GetWDMDeviceNames must run first: it fills ROSWDM_SoundDeviceName and the
' device count that the other routines loop over. It also compares a hash of the names with the
' earlier one to detect changed hardware. The preferences grid edits the display arrays and writes
' them back after sorting, so their slot order can differ from hardware order;
' GetWDMOutputDeviceIndex and ChangeWDMOutputDevice map between the two with Array.IndexOf.
Imports System.ComponentModel
Module ROSWDM

	Public ROSWDM_SoundDeviceCount As Integer
	Public ROSWDM_SoundDeviceName() As String
	Public ROSWDM_BufferSize As Short
    Public ROSWDM_PausePosition(64) As Double

	''' <summary>
	''' These arrays have fixed slots 0 to 99, indexed by slot, and their order follows the last
	''' grid sort rather than hardware order; writing a slot above 99 raises an error.
	''' </summary>
	Public ROSWDM_SoundDeviceOriginalName(99) As String
	Public ROSWDM_SoundDeviceDisplayName(99) As String
	Public ROSWDM_SoundDeviceDisplayState(99) As Boolean
	''' <summary>
	''' -1 means no earlier hash is held, so the first enumeration only records the hash.
	''' </summary>
	Public ROSWDM_SoundDevices_Hash As Integer = -1

	Public ROSWDM_DeviceLatencyInMSec As Integer = 0

	Public Sub GetWDMDeviceNames()

        On Error GoTo ErrorHandler

        Dim hwname As String = ""
		Dim basekey As String = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WDM Sound Device Assignment"
		Dim hash As Integer = 0

		ROSWDM_SoundDeviceCount = MainForm.ADJS.GetOutputDevicesCount

		Dim counter As Integer

		For counter = 0 To ROSWDM_SoundDeviceCount - 1
			' ReDim Preserve grows the array by one element per device, so its Count equals
			' ROSWDM_SoundDeviceCount after the loop; with zero devices the array is left as it
			' was.
			ReDim Preserve ROSWDM_SoundDeviceName(counter)
			ROSWDM_SoundDeviceName(counter) = MainForm.ADJS.GetOutputDeviceDesc(CShort(counter))
			' The hash is the sum of StringValue over all names, so it does not depend on the
			' order of the devices.
			hash = hash + StringValue(ROSWDM_SoundDeviceName(counter))
		Next

		If ROSWDM_SoundDevices_Hash <> -1 Then
			' die beim letzten Mal ermittelt wurden...
			If ROSWDM_SoundDevices_Hash <> hash Then
				' Hardware geändert => Device Einstellungen zurücksetzen
				ResetAudioDeviceUserConfiguration()
				' Returns before storing the new hash and before touching the display arrays.
				Exit Sub
			End If
		End If

		ROSWDM_SoundDevices_Hash = hash
		' The hash is also written as a string under the current user's registry key.
		My.Computer.Registry.SetValue(basekey, "WDMSoundDevicesHash", hash.ToString())

		' Once slot 0 holds an original name, the display arrays are kept as they are, so only the
		' first enumeration seeds them.
		If ROSWDM_SoundDeviceOriginalName(0) <> "" Then Exit Sub

        Dim idx As Integer = 0

        ' Seeds each slot with the hardware name as both original and display name and marks the
        ' slot visible.
        For idx = 0 To ROSWDM_SoundDeviceName.Count - 1
            ROSWDM_SoundDeviceOriginalName(idx) = ROSWDM_SoundDeviceName(idx)
            ROSWDM_SoundDeviceDisplayName(idx) = ROSWDM_SoundDeviceName(idx)
            ROSWDM_SoundDeviceDisplayState(idx) = True
        Next

        Exit Sub
ErrorHandler:
        ReportError("GetAllSoundDeviceNames (WDM)")

    End Sub

    Public Sub FillPreferencesGridWithWDMChannelNames() ' WDM

        On Error GoTo ErrorHandler

        ' With no enumerated device the grid and the combo keep their old content.
        If ROSWDM_SoundDeviceCount = 0 Then Exit Sub

        Preferences.SfOutputDeviceNamesGrid.RowCount = 0
        Preferences.cmbPreviewOutputDevice.Items.Clear()

        Preferences.SfOutputDeviceNamesGrid.RowCount = ROSWDM_SoundDeviceCount
        Dim idx As Integer
        For idx = 0 To ROSWDM_SoundDeviceCount - 1
            ' Grid rows are 1-based, so row idx+1 shows slot idx; column 1 is the visibility check
            ' box, column 2 the original name and column 3 the display name.
            If ROSWDM_SoundDeviceDisplayState(idx) = True Then Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue = True _
            Else Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue = False
            Preferences.SfOutputDeviceNamesGrid(idx + 1, 2).Text = ROSWDM_SoundDeviceOriginalName(idx)
            Preferences.SfOutputDeviceNamesGrid(idx + 1, 3).Text = ROSWDM_SoundDeviceDisplayName(idx)
        Next

        ' Sorting moves whole rows by original name, so the loop below rewrites the three display
        ' arrays in sorted order and fills the preview combo in that order, while
        ' ROSWDM_SoundDeviceName keeps hardware order; for example, hardware names Speakers,
        ' Headphones become slot 0 Headphones and slot 1 Speakers.
        Preferences.SfOutputDeviceNamesGrid.Data.SortByColumn(2, ListSortDirection.Ascending)

        For idx = 0 To ROSWDM_SoundDeviceName.Count - 1 ' In aufsteigender Reihenfolge laufen lassen
            If CBool(Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue) Then
                ROSWDM_SoundDeviceDisplayState(idx) = True
            ElseIf Not CBool(Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue) Then
                ROSWDM_SoundDeviceDisplayState(idx) = False
            End If

            ROSWDM_SoundDeviceOriginalName(idx) = Preferences.SfOutputDeviceNamesGrid(idx + 1, 2).Text
            ROSWDM_SoundDeviceDisplayName(idx) = Preferences.SfOutputDeviceNamesGrid(idx + 1, 3).Text
            Preferences.cmbPreviewOutputDevice.Items.Add(ROSWDM_SoundDeviceDisplayName(idx))
        Next

        Exit Sub
' Errors end the routine without a report, and the grid may then be only partly filled.
ErrorHandler:

    End Sub

    Public Sub SetPreviewDeviceWDM()

        ' Selects the combo entry equal to the stored preview name and passes channel 0 with that
        ' name to ChangeOutputDevice; without a match the first entry is selected and no device
        ' change is made.
        If Preferences.cmbPreviewOutputDevice.Items.Count > 0 Then
            For idx = 0 To Preferences.cmbPreviewOutputDevice.Items.Count - 1
                If CStr(Preferences.cmbPreviewOutputDevice.Items(idx)) = PreviewSoundDeviceWDM Then
                    Preferences.cmbPreviewOutputDevice.SelectedIndex = idx
                    ChangeOutputDevice(0, PreviewSoundDeviceWDM, False)
                    Exit Sub
                End If
            Next
            Preferences.cmbPreviewOutputDevice.SelectedIndex = 0
        End If

    End Sub

	Public Sub ChangeWDMOutputDevice(ByVal channel As Short, ByVal outputname As String, ByVal stopped As Boolean)

		For idx = 0 To ROSWDM_SoundDeviceName.Count - 1
			' Matches hardware names only; display names are resolved in GetWDMOutputDeviceIndex.
			If outputname = ROSWDM_SoundDeviceName(idx) Then
				ADJS_Reset_Surround_Speaker(channel)
				Preset_TempBuffer.SoundDeviceName(channel) = ROSWDM_SoundDeviceName(idx)
				' The stored number is the hardware index, the same value passed to
				' ADJS_SetWDMSoundDevice.
				Preset_TempBuffer.SoundDeviceNumber(channel) = idx
				ADJS_SetWDMSoundDevice(channel, CShort(Preset_TempBuffer.SoundDeviceNumber(channel)))

                If stopped Then ADJS_StopSound(channel, False)

                Exit Sub
            End If
        Next

		' With no match, device 0 is stored and the output is set to that device's display name.
		Preset_TempBuffer.SoundDeviceName(channel) = ROSWDM_SoundDeviceName(0)
		Preset_TempBuffer.SoundDeviceNumber(channel) = 0
		If stopped Then ADJS_StopSound(channel, False)
        ' Because a grid sort can move slots, the display slot of device 0 is found by its name;
        ' with hardware names Speakers, Headphones and sorted slots Headphones, Speakers,
        ' displaySlot is 1.
        Dim displaySlot As Integer = Array.IndexOf(ROSWDM_SoundDeviceOriginalName, ROSWDM_SoundDeviceName(0))
        If displaySlot < 0 Then displaySlot = 0
        Set_Output(channel, ROSWDM_SoundDeviceDisplayName(displaySlot))

        SystemMessages.AddSystemMessage("ACHTUNG! WDM Sounddevice wurde nicht ermittelt in: ROSWDM.ChangeWDMOutputDevice", "Audio Engine Error")


    End Sub

	Public Sub ADJS_SetWDMSoundDevice(ByVal channel As Short, ByVal devicenumber As Short)
        ' The result code is stored in the shared ADJS_ErrorCode and then reported together with
        ' the channel.
        ADJS_ErrorCode = MainForm.ADJS.StreamOutputDeviceSet(channel, devicenumber)
		ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SetWDMSoundDevice", channel)
	End Sub

	Public Function GetWDMOutputDeviceIndex(ByVal outputname As String) As Integer

        ' WDM
        For idx = 0 To ROSWDM_SoundDeviceName.Count - 1
            ' A display-name hit is mapped back through the slot's original name to the hardware
            ' index. For example, with Name = Speakers, Headphones, OriginalName = Headphones,
            ' Speakers and DisplayName = Phones, Main, the name Main is slot 1 with original
            ' Speakers, so 0 is returned.
            If outputname = ROSWDM_SoundDeviceDisplayName(idx) AndAlso Array.IndexOf(ROSWDM_SoundDeviceName, ROSWDM_SoundDeviceOriginalName(idx)) >= 0 Then
                Return Array.IndexOf(ROSWDM_SoundDeviceName, ROSWDM_SoundDeviceOriginalName(idx))
            ElseIf outputname = ROSWDM_SoundDeviceName(idx) Then
                Return idx
            End If
        Next
        ' No match returns 0, the same result as a match on device 0.
        Return 0

    End Function

    Public Sub WDMDeviceGetLatency()
        ' Latency is read for output device 0 only.
        ROSWDM_DeviceLatencyInMSec = MainForm.ADJS.GetOutputDeviceLatency(0)
    End Sub

    Public Sub WDMEnableHardwareMixing(ByVal playerindex As Short)
        ' Hardware mixing is enabled only when support is reported for this player; otherwise
        ' nothing happens and no error is reported.
        If MainForm.ADJS.HwMixingIsSupported(playerindex) Then
            ADJS_ErrorCode = MainForm.ADJS.HwMixingEnable(playerindex, True)
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "EnableHardwareMixing", playerindex)
        End If
    End Sub

End Module
