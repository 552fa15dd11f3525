''' <summary>
''' Keeps the list of WASAPI playback devices that the ADJS audio engine reports, along with the
''' names and visibility the user has set for each one, and maps device names to engine device
''' numbers. GetWASAPIDeviceNames fills the shared arrays. FillPreferencesGridWithWASAPIChannelNames
''' shows them in the Preferences grid and reads them back in sorted order. As a result, the slots
''' of the original, display and state arrays need not match engine device indices.
''' ChangeWASAPIOutputDevice and GetWASAPIOutputDeviceIndex resolve that mismatch through the
''' original name. The remaining routines start, stop and query the engine devices by index.
''' </summary>
Module ROSWASAPI

    Public ROSWASAPI_SoundDeviceCount As Integer
    Public ROSWASAPI_SoundDeviceName() As String
    Public ROSWASAPI_BufferSize As Integer
    Public ROSWASAPI_PausePosition(64) As Double

    ''' <summary>
    ''' These parallel arrays have slots 0 to 99, and a given slot describes the same device in all
    ''' of them.
    ''' </summary>
    Public ROSWASAPI_SoundDeviceOriginalName(99) As String
    Public ROSWASAPI_SoundDeviceDisplayName(99) As String
    Public ROSWASAPI_SoundDeviceDisplayState(99) As Boolean
    ''' <summary>
    ''' The value -1 means no hash has been computed yet, so the first scan never counts as a device
    ''' change.
    ''' </summary>
    Public ROSWASAPI_SoundDevices_Hash As Integer = -1
    Public ROSWASAPI_SoundDeviceDisplayOrder(99) As Short

    Public ROSWASAPI_DeviceLatencyInMSec As Integer = 0

    Public Sub GetWASAPIDeviceNames()

        On Error GoTo NameRequestError

        Dim STemp As String = ""
        Dim Reg_Save_Path As String = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment"
        Dim HashOfSoundDevices As Integer = 0

        MainForm.ADJS.WASAPI.DeviceGetCount(AudioDjStudio.enumWasapiDeviceTypes.Eadwasdt_playback, ROSWASAPI_SoundDeviceCount)

        For dev = 0 To (ROSWASAPI_SoundDeviceCount - 1)
            ReDim Preserve ROSWASAPI_SoundDeviceName(dev)
            ROSWASAPI_SoundDeviceName(dev) = MainForm.ADJS.WASAPI.DeviceGetDesc(dev, AudioDjStudio.enumWasapiDeviceTypes.Eadwasdt_playback)
            ' The hash is a plain sum, so the same set of names in a different order gives the
            ' same value.
            HashOfSoundDevices = HashOfSoundDevices + StringValue(ROSWASAPI_SoundDeviceName(dev))
        Next

        ' A previous hash is compared only once one exists, and a difference resets the user's
        ' audio device configuration.
        If ROSWASAPI_SoundDevices_Hash <> -1 Then
            ' ROSWASAPI changes?
            If ROSWASAPI_SoundDevices_Hash <> HashOfSoundDevices Then
                ' Ja, also Flag ändern, um User-Übermittlung anzustossen
                ResetAudioDeviceUserConfiguration()
            End If
        End If
        ROSWASAPI_SoundDevices_Hash = HashOfSoundDevices
        My.Computer.Registry.SetValue(Reg_Save_Path, "WASAPISoundDevicesHash", HashOfSoundDevices.ToString, Microsoft.Win32.RegistryValueKind.String)

        ' Names that are already filled in are kept; otherwise every device starts visible, with
        ' its own name as its display name.
        If ROSWASAPI_SoundDeviceDisplayName(0) <> "" Then Exit Sub

        For i = 0 To ROSWASAPI_SoundDeviceName.Count - 1
            ROSWASAPI_SoundDeviceOriginalName(i) = ROSWASAPI_SoundDeviceName(i)
            ROSWASAPI_SoundDeviceDisplayName(i) = ROSWASAPI_SoundDeviceName(i)
            ROSWASAPI_SoundDeviceDisplayState(i) = True
        Next

        Exit Sub

' Any runtime error in this routine, including a failed engine call, jumps here and is reported.
NameRequestError:
        ReportError("GetAllSoundDeviceNames (WASAPI)")

    End Sub

    Public Sub FillPreferencesGridWithWASAPIChannelNames()

        On Error GoTo FillError

        If ROSWASAPI_SoundDeviceCount <= 0 Then
            Exit Sub
        End If

        ' Setting the row count to zero first clears any rows left over from an earlier fill.
        Preferences.SfOutputDeviceNamesGrid.RowCount = 0
        Preferences.cmbPreviewOutputDevice.Items.Clear()

        Preferences.SfOutputDeviceNamesGrid.RowCount = ROSWASAPI_SoundDeviceCount
        For i = 0 To ROSWASAPI_SoundDeviceCount - 1
            If ROSWASAPI_SoundDeviceDisplayState(i) Then
                Preferences.SfOutputDeviceNamesGrid(i + 1, 1).CellValue = True
            Else
                Preferences.SfOutputDeviceNamesGrid(i + 1, 1).CellValue = False
            End If
            Preferences.SfOutputDeviceNamesGrid(i + 1, 2).Text = ROSWASAPI_SoundDeviceOriginalName(i)
            Preferences.SfOutputDeviceNamesGrid(i + 1, 3).Text = ROSWASAPI_SoundDeviceDisplayName(i)
        Next

        ' Rows are sorted by original name and then copied back into the arrays, so slot i now
        ' follows the sort order rather than the engine device index. The preview combo receives
        ' the display names in that same order.
        Preferences.SfOutputDeviceNamesGrid.Data.SortByColumn(2, System.ComponentModel.ListSortDirection.Ascending)
        For i = 0 To ROSWASAPI_SoundDeviceName.Count - 1
            ' If a cell holds neither True nor False, the stored state stays as it was.
            If Preferences.SfOutputDeviceNamesGrid(i + 1, 1).CellValue = True Then
                ROSWASAPI_SoundDeviceDisplayState(i) = True
            ElseIf Preferences.SfOutputDeviceNamesGrid(i + 1, 1).CellValue = False Then
                ROSWASAPI_SoundDeviceDisplayState(i) = False
            End If
            ROSWASAPI_SoundDeviceOriginalName(i) = Preferences.SfOutputDeviceNamesGrid(i + 1, 2).Text
            ROSWASAPI_SoundDeviceDisplayName(i) = Preferences.SfOutputDeviceNamesGrid(i + 1, 3).Text
            Preferences.cmbPreviewOutputDevice.Items.Add(ROSWASAPI_SoundDeviceDisplayName(i))
        Next

        Exit Sub

' Errors here are ignored without any report.
FillError:

    End Sub

    Public Sub SetPreviewDeviceWASAPI()

        If Preferences.cmbPreviewOutputDevice.Items.Count = 0 Then
            Exit Sub
        End If

        For i = 0 To Preferences.cmbPreviewOutputDevice.Items.Count - 1
            ' The preview device is applied to channel 0 only when its name matches a combo item
            ' exactly. Otherwise just the first item is selected.
            If CStr(Preferences.cmbPreviewOutputDevice.Items(i)) = PreviewSoundDeviceWASAPI Then
                Preferences.cmbPreviewOutputDevice.SelectedIndex = i
                ChangeOutputDevice(0, PreviewSoundDeviceWASAPI, False)
                Exit Sub
            End If
        Next

        Preferences.cmbPreviewOutputDevice.SelectedIndex = 0

    End Sub

    Public Sub ChangeWASAPIOutputDevice(channel As Short, outputname As String, stopped As Boolean)

        For i = 0 To ROSWASAPI_SoundDeviceName.Count - 1

            ' Matching is against the raw engine names, so index i is the engine device number.
            If outputname = ROSWASAPI_SoundDeviceName(i) Then

                ' Found

                ADJS_Reset_Surround_Speaker(channel)

                Preset_TempBuffer.SoundDeviceName(channel) = ROSWASAPI_SoundDeviceName(i)
                Preset_TempBuffer.SoundDeviceNumber(channel) = i

                ADJS_SetWASAPISoundDevice(channel, CShort(Preset_TempBuffer.SoundDeviceNumber(channel)))
                If stopped Then
                    ADJS_StopSound(channel, False)
                End If

                Exit Sub
            End If
        Next

        ' Name not found

        Preset_TempBuffer.SoundDeviceName(channel) = ROSWASAPI_SoundDeviceName(0)
        ' An unmatched name falls back to device 0 and shows that device's display name in the output grid.
        Preset_TempBuffer.SoundDeviceNumber(channel) = 0
        If stopped Then
            ADJS_StopSound(channel, False)
        End If

        ' The display slot is found by original name because sorting may have moved device 0's
        ' entry to another slot.
        Dim displaySlot As Integer = Array.IndexOf(ROSWASAPI_SoundDeviceOriginalName, ROSWASAPI_SoundDeviceName(0))
        If displaySlot < 0 Then displaySlot = 0
        SfGridWrite.Set_Output(channel, ROSWASAPI_SoundDeviceDisplayName(displaySlot))

        SystemMessages.AddSystemMessage("ACHTUNG! WASAPI Sounddevice wurde nicht ermittelt in: ROSWASAPI.ChangeWASAPIOutputDevice", "Audio Engine Error")

        Exit Sub

    End Sub

  Public Sub ADJS_SetWASAPISoundDevice(channel As Short, devicenumber As Short)

    ' The result goes into the shared ADJS_ErrorCode, which is then reported for this channel.
    ADJS_ErrorCode = MainForm.ADJS.StreamOutputDeviceSet(channel, devicenumber)

    ADJS_ReportAudioErrors(ADJS_ErrorCode, "ADJS_SetWASAPISoundDevice", channel)

  End Sub

    Public Function GetWASAPIOutputDeviceIndex(outputname As String) As Integer

        For i = 0 To ROSWASAPI_SoundDeviceName.Count - 1

            ' A display name takes priority and is mapped back through its original name. For
            ' example, with engine names B and A, where sorted slot 0 holds original A with
            ' display "Desk", the name "Desk" returns 1. When nothing matches, 0 is returned.
            If outputname = ROSWASAPI_SoundDeviceDisplayName(i) AndAlso Array.IndexOf(ROSWASAPI_SoundDeviceName, ROSWASAPI_SoundDeviceOriginalName(i)) >= 0 Then
                Return Array.IndexOf(ROSWASAPI_SoundDeviceName, ROSWASAPI_SoundDeviceOriginalName(i))
            ElseIf outputname = ROSWASAPI_SoundDeviceName(i) Then
                Return i
            End If
        Next

        Return 0

    End Function

    Public Sub WASAPIDeviceGetLatency()

        ' Latency is read for device 0 only.
        MainForm.ADJS.WASAPI.DeviceLatencyGet(0, AudioDjStudio.enumWasapiDeviceTypes.Eadwasdt_playback, ROSWASAPI_DeviceLatencyInMSec)

    End Sub

    Public Function StartWASAPIDevices(nDevices As Integer, buffersize As Integer) As Boolean

        ' Devices 0 to nDevices-1 are started in shared float32 mode. The loop stops at the first
        ' error and returns False, and devices already started stay running.
        For i = 0 To nDevices - 1

            ADJS_ErrorCode = MainForm.ADJS.WASAPI.DeviceStartShared(i, AudioDjStudio.enumWasapiDeviceTypes.Eadwasdt_playback, _
                                                        AudioDjStudio.enumWasapiChannelModes.Eadwascm_float32, buffersize, 25)

            If ADJS_ErrorCode <> 0 Then
                Return False
            End If
        Next

        Return True

    End Function

    Public Sub StopWASAPIDevices(nDevices As Integer, reset_buffer As Boolean)

        ' Each stop error is reported, and the loop still goes on to the next device.
        For i = 0 To nDevices - 1
            ADJS_ErrorCode = MainForm.ADJS.WASAPI.DeviceStop(i, AudioDjStudio.enumWasapiDeviceTypes.Eadwasdt_playback, reset_buffer)
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "StopWASAPIDevices", i)
        Next

    End Sub

End Module
