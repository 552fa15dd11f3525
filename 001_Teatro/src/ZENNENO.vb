' Enumerates ASIO devices and their channels through MainForm.ADJS.ASIO, builds stereo pair names
' and display names, fills the preferences grid and routes players to a channel pair. The routines
' share module arrays and depend on call order. GetNumberOfSoundDevices sets
' ZENNENO_SoundDeviceCount, which every loop here reads. GetAsioDeviceChannels must fill
' ZENNENO_SoundDeviceChannelsCount before GetAsioDeviceChannelNames reads it.
' CreateASIOChannelPairNames and GetAsioDeviceToChannelRelations must run before
' ChangeASIOOutputDevice looks up a pair. Missing devices or channel names lead to
' ASIOChannelNames_not_detected, which ends the process.
Imports AudioDjStudio
''' <summary>
''' ASIO channels are kept as one flat list across all devices. Entry n of
''' ZENNENO_ChannelUsesSoundDevice and ZENNENO_InternalDeviceChannelNumber describes the n-th
''' channel, and stereo pair p covers flat channels 2p and 2p+1.
''' </summary>
Module ZENNENO
	Public ZENNENO_SoundDeviceCount As Short
	Public ZENNENO_SoundDeviceChannelsCount() As Integer
	Public ZENNENO_ChannelUsesSoundDevice() As Short
	Public ZENNENO_InternalDeviceChannelNumber() As Short
	Public ZENNENO_SoundDeviceName() As String
	Public ZENNENO_SoundDeviceChannelName() As String
	Public ZENNENO_ChannelPairName() As String

	''' <summary>
	''' These arrays have fixed slots 0 to 99 for stereo pairs, indexed like
	''' ZENNENO_ChannelPairName.
	''' </summary>
	Public ZENNENO_SoundDeviceDisplayName(99) As String
	Public ZENNENO_SoundDeviceDisplayState(99) As Boolean
	''' <summary>
	''' -1 means no earlier hash is held, so the first enumeration only records the hash.
	''' </summary>
	Public ZENNENO_SoundDevices_Hash As Integer = -1

	''' <summary>
	''' Holds the raw value from the driver; ASIODeviceGetLatency converts it to milliseconds using
	''' the sample rate.
	''' </summary>
	Public ZENNENO_DeviceLatency As Integer = 0
	Public ZENNENO_DeviceLatencyInMSec As Integer = 0

	Public Sub InitASIODevices()
		SystemMessages.AddSystemMessage("ASIO -> InitASIODevices...", "Audio Engine")
		' The flag is written False before any device starts; in this module it is set True only
		' when GetAsioDeviceChannelNames sees a changed hash.
		My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "ASIOInitSuccessful", CStr(False))
		Dim counter As Short
		For counter = 0 To ZENNENO_SoundDeviceCount - 1
			' Each device is started in stereo mode at ADJS_SampleRate; a failure is reported with
			' channel -1, and the loop goes on with the next device.
			ADJS_ErrorCode = MainForm.ADJS.ASIO.DeviceStart(counter, ADJS_SampleRate, enumAsioChannelModes.CH_MODE_STEREO, 0)
			ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_InitASIODevices", -1)
		Next
	End Sub

	Public Sub ADJS_SetASIOOutputChannel(ByVal channel As Short, ByVal channelpair As Short)
		' The channel pair value is device-relative, because ChangeASIOOutputDevice passes an
		' entry of ZENNENO_InternalDeviceChannelNumber.
		ADJS_ErrorCode = MainForm.ADJS.ASIO.PlayerOutputChannelSet(channel, channelpair)
		ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SetASIOOutputChannel", channel)
	End Sub

	Public Sub ADJS_SetASIOSoundDevice(ByVal channel As Short, ByVal devicenumber As Short)
		ADJS_ErrorCode = MainForm.ADJS.StreamOutputDeviceSet(channel, devicenumber)
		ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SetASIOSoundDevice", channel)
	End Sub

    Public Sub ChangeASIOOutputDevice(ByVal channel As Short, ByVal outputname As String, ByVal stopped As Boolean)
        Dim found As Boolean = False
        Dim idx As Integer = 0
        SystemMessages.AddSystemMessage("ASIO -> ChangeASIOOutputDevice -> Channel: " & channel.ToString & " -> Output: " & outputname, "Audio Engine")

        ' Matches pair names only, not display names.
        For idx = 0 To ZENNENO_ChannelPairName.Count - 1
            If outputname = ZENNENO_ChannelPairName(idx) Then
                Preset_TempBuffer.SoundDeviceName(channel) = ZENNENO_ChannelPairName(idx)
                Preset_TempBuffer.SoundDeviceNumber(channel) = idx
                ADJS_SetASIOOutputChannel(channel, 0)
                ' Flat channel idx*2 is the pair's left channel and gives both the device and the
                ' device-relative channel; with device 0 having 4 channels and device 1 having 2,
                ' pair 2 is flat channel 4, which is device 1, channel 0.
                ADJS_SetASIOSoundDevice(channel, ZENNENO_ChannelUsesSoundDevice(idx * 2))
                ADJS_SetASIOOutputChannel(channel, ZENNENO_InternalDeviceChannelNumber(idx * 2))

                If stopped Then ADJS_StopSound(channel, False)

                Exit Sub
            End If
        Next
        ' With no match, the routine falls back to pair 0 and device 0 and shows the first display
        ' name as the output.
        Preset_TempBuffer.SoundDeviceName(channel) = ZENNENO_ChannelPairName(0)
        Preset_TempBuffer.SoundDeviceNumber(channel) = 0
        Set_Output(channel, ZENNENO_SoundDeviceDisplayName(0))

        ADJS_SetASIOSoundDevice(channel, 0)
        If stopped Then ADJS_StopSound(channel, False)
        SystemMessages.AddSystemMessage("ACHTUNG! ASIO Sounddevice wurde nicht ermittelt in: ZENNENO.ChangeASIOOutputDevice", "Audio Engine Error")
    End Sub

	Public Function GetNumberOfSoundDevices() As Short
		' Sets the shared count that every other loop here reads, so it has to be called before
		' the other enumeration routines.
		ZENNENO_SoundDeviceCount = MainForm.ADJS.ASIO.DeviceGetCount()
		SystemMessages.AddSystemMessage("ASIO -> GetNumberOfSoundDevices -> Found: " & ZENNENO_SoundDeviceCount.ToString, "Audio Engine")
		Return ZENNENO_SoundDeviceCount
	End Function

	Public Sub GetSoundDeviceNames()
		' Keeps a slot 0 even with zero devices so the check below can read it; in Visual Basic an
		' element that is Nothing compares equal to "".
		ReDim Preserve ZENNENO_SoundDeviceName(0)
		Dim counter As Integer
		For counter = 0 To ZENNENO_SoundDeviceCount - 1
			ReDim Preserve ZENNENO_SoundDeviceName(counter)
			ZENNENO_SoundDeviceName(counter) = MainForm.ADJS.GetOutputDeviceDesc(CShort(counter))
			SystemMessages.AddSystemMessage("ASIO -> GetSoundDeviceNames -> Found device " & counter.ToString & ": " & ZENNENO_SoundDeviceName(counter), "Audio Engine")
		Next

		If ZENNENO_SoundDeviceName(0) = "" Then
			SystemMessages.AddSystemMessage("ASIO -> GetSoundDeviceNames -> No device(s) found!", "Audio Engine")
			' Shows a message and ends the process, so this routine does not return.
			ASIOChannelNames_not_detected()
		End If
	End Sub

	Public Sub GetAsioDeviceChannels()
		Dim channelscount As Integer
		Dim counter As Integer
		For counter = 0 To ZENNENO_SoundDeviceCount - 1
			channelscount = MainForm.ADJS.ASIO.DeviceGetChannelsCount(CShort(counter), False)
			ReDim Preserve ZENNENO_SoundDeviceChannelsCount(counter)
			ZENNENO_SoundDeviceChannelsCount(counter) = channelscount
		Next
	End Sub

	Public Sub GetAsioDeviceToChannelRelations()
		' channum runs across all devices as the flat index; device 0 with 2 channels and device 1
		' with 4 give devices 0,0,1,1,1,1 and channels 0,1,0,1,2,3.
		Dim channum As Integer = 0
		Dim counter As Short
		For counter = 0 To CShort(ZENNENO_SoundDeviceCount - 1)
			Dim channelnum As Integer
			For channelnum = 0 To MainForm.ADJS.ASIO.DeviceGetChannelsCount(counter, False) - 1
				ReDim Preserve ZENNENO_ChannelUsesSoundDevice(channum)
				ZENNENO_ChannelUsesSoundDevice(channum) = counter

				ReDim Preserve ZENNENO_InternalDeviceChannelNumber(channum)
				ZENNENO_InternalDeviceChannelNumber(channum) = CShort(channelnum)
				channum = channum + 1
			Next
		Next
	End Sub

	Public Sub GetAsioDeviceChannelNames()
		Dim channelnum As Integer = 0
		Dim basekey As String = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\ASIO Sound Device Assignment"
		Dim hash As Integer = 0

		' Array neu dimensionieren
		ReDim Preserve ZENNENO_SoundDeviceChannelName(channelnum)

		Dim asiodevicecounter As Integer
		Dim asiochannelcounter As Integer
		For asiodevicecounter = 0 To ZENNENO_SoundDeviceCount - 1
			For asiochannelcounter = 0 To ZENNENO_SoundDeviceChannelsCount(asiodevicecounter) - 1

				ReDim Preserve ZENNENO_SoundDeviceChannelName(channelnum)
				' Names are appended in the same flat order as in GetAsioDeviceToChannelRelations,
				' so index n in either list describes the same channel.
				ZENNENO_SoundDeviceChannelName(channelnum) = MainForm.ADJS.ASIO.DeviceGetChannelDesc(CShort(asiodevicecounter), CShort(asiochannelcounter), False)

				' Für späteren Vergleich
				hash = hash + StringValue(ZENNENO_SoundDeviceChannelName(channelnum))
				channelnum = channelnum + 1
			Next
		Next

        If ZENNENO_SoundDevices_Hash <> -1 Then
            ' die beim letzten Mal ermittelt wurden...
            If ZENNENO_SoundDevices_Hash <> hash Then
                ' Hardware geändert => Device Einstellungen zurücksetzen
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "ASIOInitSuccessful", CStr(True))
                ResetAudioDeviceUserConfiguration()
                ' On a changed hash the routine returns before storing the new hash, checking the
                ' names or building display names.
                Exit Sub
            End If
        End If

        ZENNENO_SoundDevices_Hash = hash
        ' The hash is also written as a string under the current user's registry key.
        My.Computer.Registry.SetValue(basekey, "ASIOSoundDevicesHash", hash.ToString())

        ' An empty first channel name ends the process through ASIOChannelNames_not_detected.
        If ZENNENO_SoundDeviceChannelName(0) = "" Then
            ASIOChannelNames_not_detected()
        End If

        ' Ermitteln des Channelpaar Namens
        If ZENNENO_SoundDeviceDisplayName(0) <> "" Then Exit Sub

        ' Display names are seeded only while slot 0 is empty, so names already present are kept.
        Dim counter As Integer = 0

        ' The loop steps by two over the flat list, so with an odd total the last channel gets no
        ' pair; for example, 5 channels give pairs 0/1 and 2/3.
        For idx = 0 To ZENNENO_SoundDeviceChannelName.Count - 2 Step 2
            ZENNENO_SoundDeviceDisplayName(counter) = ZENNENO_SoundDeviceChannelName(idx) & " / " & ZENNENO_SoundDeviceChannelName(idx + 1)
            counter = counter + 1
        Next
    End Sub

	' Erstellt ein Array mit den fortlaufenden (stereo)Channelpaar-Namen
	Public Sub CreateASIOChannelPairNames()
		Dim idx As Integer = 0
		Dim counter As Integer = 0

		' Uses the same pairing as the display names, but the array is rebuilt on each call and
		' sized to the pair count; with fewer than two channels it is left unchanged. Because
		' pairing runs over the flat list, a pair stays within one device only when every device
		' before it has an even channel count.
		For idx = 0 To ZENNENO_SoundDeviceChannelName.Count - 2 Step 2
			ReDim Preserve ZENNENO_ChannelPairName(counter)
			ZENNENO_ChannelPairName(counter) = ZENNENO_SoundDeviceChannelName(idx) & " / " & ZENNENO_SoundDeviceChannelName(idx + 1)
			counter = counter + 1
		Next
	End Sub

    ' Füllt für können die ASIO Kanalpaarnamen
    Public Sub FillPreferencesGridWithASIOChannelPairNames() ' ASIO
        On Error GoTo ErrorHandler

        ' With no device the grid is not touched. Unlike the WDM grid, rows here are neither
        ' sorted nor read back, so slot order stays pair order.
        If ZENNENO_SoundDeviceCount = 0 Then Exit Sub

        Preferences.SfOutputDeviceNamesGrid.RowCount = 0
        Preferences.cmbPreviewOutputDevice.Items.Clear()

        Preferences.SfOutputDeviceNamesGrid.RowCount = ZENNENO_ChannelPairName.Count
        Dim idx As Integer

        For idx = 0 To ZENNENO_ChannelPairName.Count - 1
            Preferences.SfOutputDeviceNamesGrid(idx + 1, 2).Text = ZENNENO_ChannelPairName(idx)
            ' A blank display name falls back to the pair name in both the grid and the preview
            ' combo, so the combo index equals the pair index.
            If ZENNENO_SoundDeviceDisplayName(idx) <> "" Then
                Preferences.SfOutputDeviceNamesGrid(idx + 1, 3).Text = ZENNENO_SoundDeviceDisplayName(idx)
                Preferences.cmbPreviewOutputDevice.Items.Add(ZENNENO_SoundDeviceDisplayName(idx))
            Else
                Preferences.SfOutputDeviceNamesGrid(idx + 1, 3).Text = ZENNENO_ChannelPairName(idx)
                Preferences.cmbPreviewOutputDevice.Items.Add(ZENNENO_ChannelPairName(idx))
            End If

            If ZENNENO_SoundDeviceDisplayState(idx) = True Then Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue = True _
            Else _
            Preferences.SfOutputDeviceNamesGrid(idx + 1, 1).CellValue = False

        Next

        Exit Sub
' Errors end the routine without a report.
ErrorHandler:

    End Sub

    Public Sub SetPreviewDeviceASIO()

        ' Selects the combo entry equal to the stored preview name and passes channel 0 with that
        ' name to ChangeOutputDevice; without a match the first entry is selected and no device
        ' change is made.
        If Preferences.cmbPreviewOutputDevice.Items.Count > 0 Then
            For idx = 0 To Preferences.cmbPreviewOutputDevice.Items.Count - 1
                If CStr(Preferences.cmbPreviewOutputDevice.Items(idx)) = PreviewSoundDeviceASIO Then
                    Preferences.cmbPreviewOutputDevice.SelectedIndex = idx
                    ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)
                    Exit Sub
                End If
            Next
            Preferences.cmbPreviewOutputDevice.SelectedIndex = 0
        End If

    End Sub

    Public Sub ASIOChannelNames_not_detected()
        ' Any UILanguage other than english gets the German text; after the box is closed, End
        ' terminates the whole process.
        If UILanguage = "english" Then
            MessageBox.Show("ASIO Drivers were detected on this machine" & ControlChars.NewLine & "but Teatro could not find the corresponding device." & ControlChars.NewLine & "Make sure that your ASIO device is installed or enabled!", "Sound Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("ASIO Treiber scheinen zwar installiert zu sein," & ControlChars.NewLine & "aber das zugehörige Gerät wurde nicht gefunden." & ControlChars.NewLine & "Stellen Sie sicher, dass das ASIO Gerät installiert und aktiviert ist!", "Sound Device Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        End

    End Sub

    Public Function GetASIOOutputDeviceIndex(ByVal outputname As String) As Integer

        ' ASIO
        For idx = 0 To ZENNENO_ChannelPairName.Count - 1
            ' Display names and pair names share the same index, so either match returns the pair
            ' index; no match returns 0, the same result as pair 0.
            If outputname = ZENNENO_SoundDeviceDisplayName(idx) Then
                Return idx
            ElseIf outputname = ZENNENO_ChannelPairName(idx) Then
                Return idx
            End If
        Next
        Return 0

    End Function

    Public Sub ASIODeviceGetLatency()
        ' Latency is read for ASIO device 0 only.
        ZENNENO_DeviceLatency = MainForm.ADJS.ASIO.DeviceLatencyGet(0, False)
        ' The raw value is divided by samples per millisecond and rounded by CInt; at 48000 Hz a
        ' value of 480 gives 10, and at 44100 Hz a value of 512 gives 12.
        ZENNENO_DeviceLatencyInMSec = CInt(ZENNENO_DeviceLatency / (ADJS_SampleRate / 1000))
    End Sub


End Module
