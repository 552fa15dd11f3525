''' <summary>
''' Manages up to two VST plug-in effects per mixer channel through the MainForm.ADJS.VST engine,
''' along with their floating editor windows and the copy of their settings held in
''' Preset_TempBuffer. Loaded effect IDs are kept per channel in VST_ID_FX1 and VST_ID_FX2, and
''' every helper treats an ID of zero or below as an empty slot and returns early. Editor forms, and
''' their remembered positions, live in arrays shared by both slots: index 1 to 64 is effect 1 of
''' that channel and 64 is added for effect 2. UI handlers follow a fixed order: pick the DLL, tear
''' down any existing effect, load, enable, snapshot the parameters into Preset_TempBuffer, then
''' open the editor. Engine calls report non-zero codes through ADJS_ReportAudioErrors and log
''' through SystemMessages.
''' </summary>
Module VST

    ''' <summary>
    ''' The two effect slots of a channel, as ClassPreset's vst_slot takes them.
    ''' </summary>
    Public Enum Enum_VST_Effect As Short
        vst_effect_1 = 1
        vst_effect_2 = 2
    End Enum

    ''' <summary>
    ''' Engine ID of the first effect per channel, indexed by channel number; a value above 0 means
    ''' an effect is loaded, and unloading writes 0 back.
    ''' </summary>
    Public VST_ID_FX1(64) As Integer
    ''' <summary>
    ''' Same as VST_ID_FX1 but for the second effect slot, which the handlers enable with priority 1
    ''' instead of 2.
    ''' </summary>
    Public VST_ID_FX2(64) As Integer
    ''' <summary>
    ''' Shared buffer filled by GetEditorInfo; ShowVSTEditor reads bIsEditorAvailable and the editor
    ''' size from it, so GetEditorInfo must succeed just before those reads.
    ''' </summary>
    Dim VSTEditorInfo As AudioDjStudio.VstEditorInfo
    ''' <summary>
    ''' Open editor form per slot: index n is effect 1 of channel n and n + 64 is effect 2, so
    ''' channel 3 uses 3 and 67; Nothing means no editor is open.
    ''' </summary>
    Public VST_Editor(128) As Form
    ''' <summary>
    ''' Last Top of each editor form, saved on closing and indexed like VST_Editor; 0 counts as "no
    ''' saved position".
    ''' </summary>
    Public VST_EditorTop(128) As Integer
    Public VST_EditorLeft(128) As Integer

    '---------------------------------------------------
    'VST Plug-In
    '---------------------------------------------------
    Public Sub VSTEffect1Edit(ByVal sender As Object, ByVal e As EventArgs)
        If VST_Editor(SelectedChannel) IsNot Nothing Then
            If VST_Editor(SelectedChannel).WindowState = FormWindowState.Minimized Then
                VST_Editor(SelectedChannel).WindowState = FormWindowState.Normal
            Else
                VST_Editor(SelectedChannel).BringToFront()
            End If
        Else
            ShowVSTEditor(SelectedChannel, VST_ID_FX1(SelectedChannel), 1, VST_Editor(SelectedChannel))
        End If
    End Sub
    ''' <summary>
    ''' Replaces effect 1 of the selected channel with a DLL chosen by the user and records its
    ''' path, enabled state, program and full parameter snapshot in Preset_TempBuffer.
    ''' </summary>
    Public Sub VSTEffect1Load(ByVal sender As Object, ByVal e As EventArgs)
        'Select Vst effect With file dialog
        Dim path_info As String = Load_VST_Dialog()
        If path_info = "" Then Exit Sub 'user hit cancel
        'Remove existing VST effect 1
        If VST_ID_FX1(SelectedChannel) > 0 Then
            If VST_Editor(SelectedChannel) IsNot Nothing Then
                ' The plug-in editor is detached from the form's window handle before the form
                ' closes, so the engine is not left drawing into a destroyed window.
                ShowEditorInterface(SelectedChannel, VST_ID_FX1(SelectedChannel), False, VST_Editor(SelectedChannel).Handle, 0, 0)
                VST_Editor(SelectedChannel).Close()
            End If
            EnableVSTEffect(SelectedChannel, VST_ID_FX1(SelectedChannel), False, 2)
            Unload_VSTEffect1(SelectedChannel)
        End If
        ' LoadVSTEffect1 decides success from the ID left in VST_ID_FX1; after the unload above
        ' that slot holds 0 unless the load produced a new ID.
        If LoadVSTEffect1(SelectedChannel, path_info) = True Then
            MainForm.lblVSTEffect1Name.Text = GetVSTInfo(SelectedChannel, VST_ID_FX1(SelectedChannel), 0) 'VST Name

            EnableVSTEffect(SelectedChannel, VST_ID_FX1(SelectedChannel), True, 2)
            MainForm.chkVSTEffect1Enable.Checked = True
            Preset_TempBuffer.VST1Enabled(SelectedChannel) = True
            Preset_TempBuffer.VST1PathInfo(SelectedChannel) = path_info
            ' The parameter count is read for the plug-in's current program, and the list is
            ' resized before the loop fills it; a count of 0 makes the loop run 0 To -1, that is,
            ' not at all.
            Preset_TempBuffer.VST1ParameterCount(SelectedChannel) = GetVSTParameterCount(SelectedChannel, VST_ID_FX1(SelectedChannel))
            Preset_TempBuffer.VST1CurrentProgram(SelectedChannel) = GetCurrentVSTProgram(SelectedChannel, VST_ID_FX1(SelectedChannel))
            Preset_TempBuffer.Redim_VSTParameterList(SelectedChannel, Preset_TempBuffer.VST1ParameterCount(SelectedChannel), Enum_VST_Effect.vst_effect_1)
            For i As Int16 = 0 To Preset_TempBuffer.VST1ParameterCount(SelectedChannel) - 1 : Preset_TempBuffer.VST1ParameterList(SelectedChannel, i) = GetVSTParameterValue(SelectedChannel, VST_ID_FX1(SelectedChannel), Preset_TempBuffer.VST1CurrentProgram(SelectedChannel), i) : Next
            ShowVSTEditor(SelectedChannel, VST_ID_FX1(SelectedChannel), 1, VST_Editor(SelectedChannel))
        Else
            Preset_TempBuffer.VST1PathInfo(SelectedChannel) = ""
            Preset_TempBuffer.VST1ParameterCount(SelectedChannel) = 0
            Preset_TempBuffer.VST1CurrentProgram(SelectedChannel) = 0
        End If
    End Sub
    ''' <summary>
    ''' Removes effect 1 of the selected channel; Unload_VSTEffect1 disables the effect itself, so
    ''' no separate EnableVSTEffect call is needed here, and nothing happens when the slot is
    ''' already empty.
    ''' </summary>
    Public Sub VSTEffect1Remove(ByVal sender As Object, ByVal e As EventArgs)
        If VST_ID_FX1(SelectedChannel) > 0 Then
            If VST_Editor(SelectedChannel) IsNot Nothing Then
                ShowEditorInterface(SelectedChannel, VST_ID_FX1(SelectedChannel), False, VST_Editor(SelectedChannel).Handle, 0, 0)
                VST_Editor(SelectedChannel).Close()
            End If
            Unload_VSTEffect1(SelectedChannel)
            MainForm.lblVSTEffect1Name.Text = "---"
            Preset_TempBuffer.VST1Enabled(SelectedChannel) = False
            Preset_TempBuffer.VST1PathInfo(SelectedChannel) = ""
            Preset_TempBuffer.VST1ParameterCount(SelectedChannel) = 0
            Preset_TempBuffer.VST1CurrentProgram(SelectedChannel) = 0
            MainForm.chkVSTEffect1Enable.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps the engine state and Preset_TempBuffer in step with the checkbox; with no effect
    ''' loaded the checkbox is forced back to unchecked.
    ''' </summary>
    Public Sub VSTEffect1Enable(ByVal sender As Object, ByVal e As EventArgs)
        If VST_ID_FX1(SelectedChannel) <= 0 Then
            MainForm.chkVSTEffect1Enable.Checked = False : Exit Sub
        End If
        If MainForm.chkVSTEffect1Enable.Checked = True Then
            ' The stored flag follows the engine's result, so a failed enable records False even
            ' though the checkbox stays checked.
            If EnableVSTEffect(SelectedChannel, VST_ID_FX1(SelectedChannel), True, 2) = True Then
                Preset_TempBuffer.VST1Enabled(SelectedChannel) = True
            Else
                Preset_TempBuffer.VST1Enabled(SelectedChannel) = False
            End If
        Else
            EnableVSTEffect(SelectedChannel, VST_ID_FX1(SelectedChannel), False, 2)
            Preset_TempBuffer.VST1Enabled(SelectedChannel) = False
        End If
    End Sub
    '=========================================

    '---------------------------------------------------
    'VST Plug-In
    '---------------------------------------------------
    Public Sub VSTEffect2Edit(ByVal sender As Object, ByVal e As EventArgs)
        If VST_Editor(SelectedChannel + 64) IsNot Nothing Then
            If VST_Editor(SelectedChannel + 64).WindowState = FormWindowState.Minimized Then
                VST_Editor(SelectedChannel + 64).WindowState = FormWindowState.Normal
            Else
                VST_Editor(SelectedChannel + 64).BringToFront()
            End If
        Else
            ShowVSTEditor(SelectedChannel, VST_ID_FX2(SelectedChannel), 2, VST_Editor(SelectedChannel + 64))
        End If
    End Sub
    ''' <summary>
    ''' Effect 2 counterpart of VSTEffect1Load; it passes priority 1, and a runtime error after the
    ''' dialog returns ends in the system message at ErrorHandler.
    ''' </summary>
    Public Sub VSTEffect2Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim path_info As String, i As Int16
        'Select Vst effect With file dialog
        path_info = Load_VST_Dialog()
        ' Set after Load_VST_Dialog, so only errors from the unload, load and snapshot steps jump
        ' to ErrorHandler.
        On Error GoTo ErrorHandler
        If path_info = "" Then Exit Sub 'user hit cancel
        'Remove existing VST effect 2
        If VST_ID_FX2(SelectedChannel) > 0 Then
            If VST_Editor(SelectedChannel + 64) IsNot Nothing Then
                ShowEditorInterface(SelectedChannel, VST_ID_FX2(SelectedChannel), False, VST_Editor(SelectedChannel + 64).Handle, 0, 0)
                VST_Editor(SelectedChannel + 64).Close()
            End If
            EnableVSTEffect(SelectedChannel, VST_ID_FX2(SelectedChannel), False, 1)
            Unload_VSTEffect2(SelectedChannel)
        End If
        If LoadVSTEffect2(SelectedChannel, path_info) = True Then
            MainForm.lblVSTEffect2Name.Text = GetVSTInfo(SelectedChannel, VST_ID_FX2(SelectedChannel), 0) 'VST Name

            EnableVSTEffect(SelectedChannel, VST_ID_FX2(SelectedChannel), True, 1)
            MainForm.chkVSTEffect2Enable.Checked = True
            Preset_TempBuffer.VST2Enabled(SelectedChannel) = True
            Preset_TempBuffer.VST2PathInfo(SelectedChannel) = path_info
            Preset_TempBuffer.VST2ParameterCount(SelectedChannel) = GetVSTParameterCount(SelectedChannel, VST_ID_FX2(SelectedChannel))
            Preset_TempBuffer.VST2CurrentProgram(SelectedChannel) = GetCurrentVSTProgram(SelectedChannel, VST_ID_FX2(SelectedChannel))
            Preset_TempBuffer.Redim_VSTParameterList(SelectedChannel, Preset_TempBuffer.VST2ParameterCount(SelectedChannel), Enum_VST_Effect.vst_effect_2)
            For i = 0 To Preset_TempBuffer.VST2ParameterCount(SelectedChannel) - 1
                Preset_TempBuffer.VST2ParameterList(SelectedChannel, i) = GetVSTParameterValue(SelectedChannel, VST_ID_FX2(SelectedChannel), Preset_TempBuffer.VST2CurrentProgram(SelectedChannel), i)
            Next

            ShowVSTEditor(SelectedChannel, VST_ID_FX2(SelectedChannel), 2, VST_Editor(SelectedChannel + 64))
        Else
            Preset_TempBuffer.VST2PathInfo(SelectedChannel) = ""
            Preset_TempBuffer.VST2ParameterCount(SelectedChannel) = 0
            Preset_TempBuffer.VST2CurrentProgram(SelectedChannel) = 0

        End If


        ' Leaves before ErrorHandler so that a normal run logs no error.
        Exit Sub
ErrorHandler:
        SystemMessages.AddSystemMessage("Error while loading VST effect 2 in channel " & SelectedChannel, "Audio Engine Error")
    End Sub
    ''' <summary>
    ''' Effect 2 counterpart of VSTEffect1Remove.
    ''' </summary>
    Public Sub VSTEffect2Remove(ByVal sender As Object, ByVal e As EventArgs)
        If VST_ID_FX2(SelectedChannel) > 0 Then
            If VST_Editor(SelectedChannel + 64) IsNot Nothing Then
                ShowEditorInterface(SelectedChannel, VST_ID_FX2(SelectedChannel), False, VST_Editor(SelectedChannel + 64).Handle, 0, 0)
                VST_Editor(SelectedChannel + 64).Close()
            End If
            Unload_VSTEffect2(SelectedChannel)
            MainForm.lblVSTEffect2Name.Text = "---"
            Preset_TempBuffer.VST2Enabled(SelectedChannel) = False
            Preset_TempBuffer.VST2PathInfo(SelectedChannel) = ""
            Preset_TempBuffer.VST2ParameterCount(SelectedChannel) = 0
            Preset_TempBuffer.VST2CurrentProgram(SelectedChannel) = 0
            MainForm.chkVSTEffect2Enable.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Effect 2 counterpart of VSTEffect1Enable, with priority 1.
    ''' </summary>
    Public Sub VSTEffect2Enable(ByVal sender As Object, ByVal e As EventArgs)
        If VST_ID_FX2(SelectedChannel) <= 0 Then
            MainForm.chkVSTEffect2Enable.Checked = False : Exit Sub
        End If
        If MainForm.chkVSTEffect2Enable.Checked = True Then
            If EnableVSTEffect(SelectedChannel, VST_ID_FX2(SelectedChannel), True, 1) = True Then
                Preset_TempBuffer.VST2Enabled(SelectedChannel) = True
            Else
                Preset_TempBuffer.VST2Enabled(SelectedChannel) = False
            End If
        Else
            EnableVSTEffect(SelectedChannel, VST_ID_FX2(SelectedChannel), False, 1)
            Preset_TempBuffer.VST2Enabled(SelectedChannel) = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the current program first and then asks the engine how many parameters that program
    ''' has; a negative engine result is reported and still returned, so callers looping to count -
    ''' 1 skip the loop.
    ''' </summary>
    Public Function GetVSTParameterCount(ByVal channel As Int16, ByVal vst_id As Int32) As Int16
        If vst_id <= 0 Then Return 0
        ' GetCurrentVSTProgram logs a system message, so each count query adds one log line.
        Dim ret_value As Int16 = 0, program_index As Int16 = GetCurrentVSTProgram(channel, vst_id)
        ret_value = MainForm.ADJS.VST.ProgramParamsGetCount(channel, vst_id, program_index)
        If ret_value < 0 Then
            ADJS_ReportAudioErrors(ret_value, "GetVSTParameterCount", channel)
        End If
        Return ret_value
    End Function
    Public Sub GetVSTParameterNames(ByVal channel As Int16, ByVal vst_id As Int32)

    End Sub
    ''' <summary>
    ''' Writes one parameter of one program; an empty slot (vst_id &lt;= 0) is ignored without
    ''' reporting anything.
    ''' </summary>
    Public Sub SetVSTParameterValue(ByVal channel As Int16, ByVal vst_id As Int32, ByVal program_index As Int16, ByVal parameter_index As Int16, ByVal parameter_value As Single)
        If vst_id <= 0 Then Exit Sub
        ADJS_ErrorCode = MainForm.ADJS.VST.ProgramParamSetValue(channel, vst_id, program_index, parameter_index, parameter_value)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "SetVSTParameterValue", channel)
        End If
    End Sub
    ''' <summary>
    ''' Returns parameter_value, which starts at 0, so both an empty slot and an engine call that
    ''' leaves it untouched yield 0.
    ''' </summary>
    Public Function GetVSTParameterValue(ByVal channel As Int16, ByVal vst_id As Int32, ByVal program_index As Int16, ByVal parameter_index As Int16) As Single
        Dim parameter_value As Single = 0
        If vst_id <= 0 Then Return 0
        ADJS_ErrorCode = MainForm.ADJS.VST.ProgramParamGetValue(channel, vst_id, program_index, parameter_index, parameter_value)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "GetVSTParameterValue", channel)
        End If

        Return parameter_value
    End Function
    ''' <summary>
    ''' Same pattern as GetVSTParameterValue, but reads the plug-in's default value for the
    ''' parameter.
    ''' </summary>
    Public Function GetVSTParameterDefaultValue(ByVal channel As Int16, ByVal vst_id As Int32, ByVal program_index As Int16, ByVal parameter_index As Int16) As Single
        Dim parameter_value As Single = 0
        If vst_id <= 0 Then Return 0
        ADJS_ErrorCode = MainForm.ADJS.VST.ProgramParamGetDefaultValue(channel, vst_id, program_index, parameter_index, parameter_value)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "GetVSTParameterDefaultValue", channel)
        End If
        Return parameter_value
    End Function

    ''' <summary>
    ''' Returns True only when the engine reports code 0; any non-zero code is reported and gives
    ''' False, and the handlers store that result as the enabled flag.
    ''' </summary>
    Public Function EnableVSTEffect(ByVal channel As Int16, ByVal vst_id As Int32, ByVal status As Boolean, ByVal priority As Int32) As Boolean
        If vst_id <= 0 Then Return False
        ADJS_ErrorCode = MainForm.ADJS.VST.EffectEnable(channel, vst_id, status, priority)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "EnableVSTEffect", channel)
            Return False
        Else
            If status = True Then
                SystemMessages.AddSystemMessage("VST effect enabled in channel " & channel & " (ID:" & vst_id & ")", "Audio Engine")
            Else
                SystemMessages.AddSystemMessage("VST effect disabled in channel " & channel & " (ID:" & vst_id & ")", "Audio Engine")
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns the engine's current program index; a negative value is reported, logged and
    ''' returned as it is, and an empty slot gives 0.
    ''' </summary>
    Public Function GetCurrentVSTProgram(ByVal channel As Int16, ByVal vst_id As Int32) As Int16
        If vst_id <= 0 Then Return 0
        Dim program_index As Int16 = 0
        program_index = MainForm.ADJS.VST.ProgramGetCurrent(channel, vst_id)
        If program_index < 0 Then
            ADJS_ReportAudioErrors(program_index, "GetCurrentVSTProgram", channel)
        End If
        SystemMessages.AddSystemMessage("Current Program in VST Effect: " & program_index, "Audio Engine")
        Return program_index 'Return -1 if an error has occured
    End Function
    ''' <summary>
    ''' Switches the plug-in to another program; errors are only reported, not returned.
    ''' </summary>
    Public Sub SetCurrentVSTProgram(ByVal channel As Int16, ByVal vst_id As Int32, ByVal program_number As Int16)
        If vst_id <= 0 Then Exit Sub
        ADJS_ErrorCode = MainForm.ADJS.VST.ProgramSetCurrent(channel, vst_id, program_number)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "SetCurrentVSTProgram", channel)
        End If
    End Sub
    ''' <summary>
    ''' With status True the plug-in editor is attached to window_handle at left/top; with False it
    ''' is detached, which every close path does before closing the form.
    ''' </summary>
    Public Sub ShowEditorInterface(ByVal channel As Int16, ByVal vst_id As Int32, ByVal status As Boolean, ByVal window_handle As IntPtr, ByVal left As Int32, ByVal top As Int32)
        If vst_id <= 0 Then Exit Sub
        ADJS_ErrorCode = MainForm.ADJS.VST.EditorShow(channel, vst_id, status, window_handle, left, top)
        If ADJS_ErrorCode <> 0 Then
            ' The error is reported under the name "ShowEditorWindow", not under this method's own
            ' name.
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "ShowEditorWindow", channel)
        End If
    End Sub
    ''' <summary>
    ''' Loads the DLL at path into slot 1 of channel and stores the engine ID; the result is True
    ''' when the stored ID is above 0.
    ''' </summary>
    Public Function LoadVSTEffect1(ByVal channel As Int16, ByVal path As String) As Boolean
        'Check that the selected VST Plug-In DLL actually exists
        On Error GoTo ErrorHandler
        If IO.File.Exists(path) = True Then
            VST_ID_FX1(channel) = MainForm.ADJS.VST.EffectLoad(channel, path, True)
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "VST DLL not found: " & path
            Else
                MainForm.stbStatus.Text = "VST DLL nicht gefunden: " & path
            End If
            SystemMessages.AddSystemMessage("VST Effect 1 DLL not found: " & path, "Audio Engine Error")
        End If
' Reached both by falling through and by an error jump, so one check serves every outcome.
ErrorHandler:
        If VST_ID_FX1(channel) > 0 Then
            SystemMessages.AddSystemMessage("VST Effect 1 loaded in channel " & channel, "Audio Engine")
            Return True
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Loading of VST Plug-In failed!"
            Else
                MainForm.stbStatus.Text = "Laden des VST Plug-In's nicht erfogreich!"
            End If
            SystemMessages.AddSystemMessage("Loading of VST Plug-In failed in channel: " & channel, "Audio Engine Error")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Frees effect 1 of channel: flush, disable, then free, in that order.
    ''' </summary>
    Public Sub Unload_VSTEffect1(ByVal channel As Int16)
        'VST Plug-In nur entladen wenn kanal ID > 0
        If VST_ID_FX1(channel) <= 0 Then Exit Sub
        Try
            MainForm.ADJS.VST.EffectFlush(channel, VST_ID_FX1(channel))
            MainForm.ADJS.VST.EffectEnable(channel, VST_ID_FX1(channel), False, 0)
            ADJS_ErrorCode = MainForm.ADJS.VST.EffectFree(VST_ID_FX1(channel))
            ' The ID is cleared before the error check, so even a failed free leaves the slot
            ' marked empty and a later load can reuse it.
            VST_ID_FX1(channel) = 0
            SystemMessages.AddSystemMessage("VST Effect 1 unloaded from channel " & channel, "Audio Engine")
            If ADJS_ErrorCode <> 0 Then
                ADJS_ReportAudioErrors(ADJS_ErrorCode, "Unload_VSTEffect1", channel)
            End If
        Catch
            If UILanguage = "english" Then MainForm.stbStatus.Text = "An error occured while unloading the VST plug-in effect!" Else MainForm.stbStatus.Text = "Fehler beim entladen des VST Plug-In Effektes!"
            ' The catch also clears the ID, so after any unload attempt the slot counts as empty.
            VST_ID_FX1(channel) = 0
            SystemMessages.AddSystemMessage("Error while unloading VST Effect 1 from channel " & channel, "Audio Engine Error")
        End Try
    End Sub
    ''' <summary>
    ''' Effect 2 counterpart of LoadVSTEffect1, writing into VST_ID_FX2.
    ''' </summary>
    Public Function LoadVSTEffect2(ByVal channel As Int16, ByVal path As String) As Boolean
        'Check that the selected VST Plug-In DLL actually exists
        On Error GoTo ErrorHandler
        If IO.File.Exists(path) = True Then
            VST_ID_FX2(channel) = MainForm.ADJS.VST.EffectLoad(channel, path, True)
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "VST DLL not found: " & path
            Else
                MainForm.stbStatus.Text = "VST DLL nicht gefunden: " & path
            End If
            SystemMessages.AddSystemMessage("VST Effect 2 DLL not found: " & path, "Audio Engine Error")
        End If
ErrorHandler:
        If VST_ID_FX2(channel) > 0 Then
            SystemMessages.AddSystemMessage("VST Effect 2 loaded in channel " & channel, "Audio Engine")
            Return True
        Else
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Loading of VST Plug-In failed!"
            Else
                MainForm.stbStatus.Text = "Laden des VST Plug-In's nicht erfogreich!"
            End If
            SystemMessages.AddSystemMessage("Loading of VST Plug-In failed in channel: " & channel, "Audio Engine Error")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Effect 2 counterpart of Unload_VSTEffect1, with the same flush, disable, free order and the
    ''' same clearing of the ID.
    ''' </summary>
    Public Sub Unload_VSTEffect2(ByVal channel As Int16)
        If VST_ID_FX2(channel) <= 0 Then Exit Sub
        Try
            MainForm.ADJS.VST.EffectFlush(channel, VST_ID_FX2(channel))
            MainForm.ADJS.VST.EffectEnable(channel, VST_ID_FX2(channel), False, 0)
            ADJS_ErrorCode = MainForm.ADJS.VST.EffectFree(VST_ID_FX2(channel))
            VST_ID_FX2(channel) = 0
            SystemMessages.AddSystemMessage("VST Effect 2 unloaded from channel " & channel, "Audio Engine")
            If ADJS_ErrorCode <> 0 Then
                ADJS_ReportAudioErrors(ADJS_ErrorCode, "Unload_VSTEffect2", channel)
            End If
        Catch
            If UILanguage = "english" Then MainForm.stbStatus.Text = "An error occured while unloading the VST plug-in effect!" Else MainForm.stbStatus.Text = "Fehler beim entladen des VST Plug-In Effektes!"
            VST_ID_FX2(channel) = 0
            SystemMessages.AddSystemMessage("Error while unloading VST Effect 2 from channel " & channel, "Audio Engine Error")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared VSTEditorInfo for the given effect and returns False when the slot is empty
    ''' or the engine reports an error.
    ''' </summary>
    Public Function GetEditorInfo(ByVal channel As Int16, ByVal vst_id As Int32) As Boolean
        If vst_id <= 0 Then Return False

        ADJS_ErrorCode = MainForm.ADJS.VST.EditorGetInfo(channel, vst_id, VSTEditorInfo)
        If ADJS_ErrorCode <> 0 Then
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "GetEditorInfo", channel)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps info_type 0, 1 and 2 to the plug-in's name, vendor and product strings; 4, any other
    ''' value or an empty slot return an empty string.
    ''' </summary>
    Public Function GetVSTInfo(ByVal channel As Int16, ByVal vst_id As Int32, ByVal info_type As Int16) As String
        Dim ret_string As String = ""
        If vst_id > 0 Then
            Select Case info_type
                Case 0 : ret_string = MainForm.ADJS.VST.GetInfoString(channel, vst_id, AudioDjStudio.enumVstInfo.vst_info_name)
                Case 1 : ret_string = MainForm.ADJS.VST.GetInfoString(channel, vst_id, AudioDjStudio.enumVstInfo.vst_info_vendor)
                Case 2 : ret_string = MainForm.ADJS.VST.GetInfoString(channel, vst_id, AudioDjStudio.enumVstInfo.vst_info_product)
                Case 4
            End Select
        End If

        Return ret_string
    End Function
    ''' <summary>
    ''' Reads the engine's effect info record and returns one integer field chosen by info_type 0 to
    ''' 7; other values, or vst_id &lt;= 0, return 0.
    ''' </summary>
    Public Function GetVSTInfo2(ByVal channel As Int16, ByVal vst_id As Int32, ByVal info_type As Int16) As Int32
        Dim ret_integer As Int32 = 0
        Dim vstEffectInfo As New AudioDjStudio.VstEffectInfo
        MainForm.ADJS.VST.GetInfo(channel, vst_id, vstEffectInfo)
        If vst_id > 0 Then
            Select Case info_type
                Case 0 : ret_integer = vstEffectInfo.nRegisteredUniqueID
                Case 1 : ret_integer = vstEffectInfo.nVersion
                Case 2 : ret_integer = vstEffectInfo.nVstVersion
                Case 3 : ret_integer = vstEffectInfo.nVstMaxSupportedVersion
                Case 4 : ret_integer = vstEffectInfo.nInputChannels
                Case 5 : ret_integer = vstEffectInfo.nOutputChannels
                Case 6 : ret_integer = vstEffectInfo.nInitialDelay
                Case 7 : ret_integer = vstEffectInfo.ptrUnderlyingAEffect
            End Select
        End If
        Return ret_integer
    End Function

    ''' <summary>
    ''' Flushes each loaded effect of channel; empty slots are skipped.
    ''' </summary>
    Public Sub FlushVSTBuffers(ByVal channel As Int16)
        If VST_ID_FX1(channel) > 0 Then MainForm.ADJS.VST.EffectFlush(channel, VST_ID_FX1(channel))
        If VST_ID_FX2(channel) > 0 Then MainForm.ADJS.VST.EffectFlush(channel, VST_ID_FX2(channel))
    End Sub
    ''' <summary>
    ''' Opens the plug-in editor in a form for slot 1 or 2 of channel, sizes it to the editor, gives
    ''' it a title, and places it at its saved position or in the centre.
    ''' </summary>
    Public Sub ShowVSTEditor(ByVal channel As Int16, ByVal vst_id As Int32, ByVal vst_slot As Int16, ByRef editor_form As Form)
        'vst_slot = 1 for vst fx 1
        'vst_slot = 2 for vst fx 2
        If GetEditorInfo(channel, vst_id) Then
            If VSTEditorInfo.bIsEditorAvailable Then
                ' editor_form is ByRef and callers pass a VST_Editor element, so a newly created
                ' form is stored directly into that array slot before the editor is attached to
                ' its handle.
                If editor_form Is Nothing Then editor_form = CreateVSTEditorForm(channel, vst_slot) : ShowEditorInterface(channel, vst_id, True, editor_form.Handle, 0, 0) Else ShowEditorInterface(channel, vst_id, True, editor_form.Handle, 0, 0)
                ' Reads the info again after the editor is attached; the width and height below
                ' come from this second call.
                GetEditorInfo(channel, vst_id)
                ' Adds fixed margins to the plug-in's reported size: a 400 x 300 editor gives a
                ' 418 x 340 form.
                editor_form.Width = VSTEditorInfo.nEditorWidth + 18
                editor_form.Height = VSTEditorInfo.nEditorHeight + 40
                If vst_slot = 1 Then
                    If UILanguage = "english" Then editor_form.Text = "VST Plug-In FX 1 (Channel " & channel & ")" Else editor_form.Text = "VST Plug-In FX 1 (Kanal " & channel & ")"
                ElseIf vst_slot = 2 Then
                    If UILanguage = "english" Then editor_form.Text = "VST Plug-In FX 2 (Channel " & channel & ")" Else editor_form.Text = "VST Plug-In FX 2 (Kanal " & channel & ")"
                End If
                ' The window title above uses the real channel number; from here channel is the
                ' array index, e.g. channel 5 slot 2 becomes 69.
                If vst_slot = 2 Then channel += 64
                ' Both saved values must be above 0; a never-closed editor, or one last closed at
                ' Left 0, opens centred instead.
                If VST_EditorTop(channel) > 0 And VST_EditorLeft(channel) > 0 Then
                    editor_form.Top = VST_EditorTop(channel)
                    editor_form.Left = VST_EditorLeft(channel)
                Else

                    CenterForm(editor_form)
                End If


                ' Shows the form through the array slot, which holds the same form that
                ' editor_form refers to.
                VST_Editor(channel).Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds an empty fixed-size editor form whose Tag holds its VST_Editor index (channel, plus
    ''' 64 for slot 2), which Editor_FormClosing reads back.
    ''' </summary>
    Public Function CreateVSTEditorForm(ByVal channel As Int16, ByVal vst_slot As Int16) As Form
        'vst_slot = 1 for vst fx 1
        'vst_slot = 2 for vst fx 2
        Dim editor_form As New Form
        editor_form.Text = "VST Plug-In"
        If vst_slot = 2 Then channel += 64
        ' Storing the index rather than the channel lets one closing handler serve both slots.
        editor_form.Tag = channel
        editor_form.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        editor_form.MaximizeBox = False
        editor_form.Font = MainForm.Font
        editor_form.ShowInTaskbar = True
        editor_form.ShowIcon = True
        editor_form.Icon = MainForm.Icon
        editor_form.StartPosition = FormStartPosition.CenterScreen
        ' The closing handler saves the position and clears the array slot, so the next Edit
        ' creates a new form.
        AddHandler editor_form.FormClosing, AddressOf Editor_FormClosing
        AddHandler editor_form.MouseWheel, AddressOf MainForm_MouseWheel
        Return editor_form
    End Function
    ''' <summary>
    ''' Saves the position of the closing editor form and frees its VST_Editor slot, found from the
    ''' index in Tag.
    ''' </summary>
    Public Sub Editor_FormClosing(ByVal sender As Object, ByVal e As EventArgs)
        Dim curr_form As Form = sender
        Dim channel As Int16 = CShort(curr_form.Tag)
        ' The position is saved only in the Normal state, so minimized or maximized coordinates
        ' are never remembered.
        If VST_Editor(channel).WindowState = FormWindowState.Normal Then
            VST_EditorTop(channel) = VST_Editor(channel).Top
            VST_EditorLeft(channel) = VST_Editor(channel).Left
        End If
        VST_Editor(channel) = Nothing
    End Sub

    ''' <summary>
    ''' Shows the shared OpenFileDialog for a DLL and returns the chosen path, or an empty string on
    ''' cancel, which the Load handlers treat as "do nothing".
    ''' </summary>
    Public Function Load_VST_Dialog() As String
        Dim path_info As String = "", select_result As System.Windows.Forms.DialogResult
        ' Starts in the folder of the last chosen plug-in, which is updated from the selected path
        ' below.
        OpenFileDialog.InitialDirectory = VSTEffectsDirectory
        OpenFileDialog.FileName = ""
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = "dll"
        If UILanguage = "english" Then
            OpenFileDialog.Title = "Load VST Effect..."
            OpenFileDialog.Filter = "Load VST DLL (*.dll)|*.dll|All files (*.*)|*.*"
        Else
            OpenFileDialog.Title = "VST Effekt laden..."
            OpenFileDialog.Filter = "VST DLL laden (*.dll)|*.dll|Alle Dateien (*.*)|*.*"
        End If
        OpenFileDialog.FilterIndex = 1
        ' The False/True pair brackets ShowDialog, so the True call runs whichever way the dialog
        ' closes.
        VisualStyler_CommonDialogs(False)
        select_result = OpenFileDialog.ShowDialog()
        VisualStyler_CommonDialogs(True)
        If select_result = Windows.Forms.DialogResult.OK Then
            path_info = OpenFileDialog.FileName
            VSTEffectsDirectory = ExtractPathname(path_info)
            Return path_info
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Closes every editor of channels 1 to 64 in both slots, frees effects with one EffectFree
    ''' call using -1, then clears every stored ID.
    ''' </summary>
    Public Sub UnloadAllVSTEffects()
        ' With Resume Next, a failure on one channel's editor does not stop the loop over the
        ' others.
        On Error Resume Next
        'Unload all vst plug-ins
        For i As Int16 = 1 To 64
            If VST_Editor(i) IsNot Nothing Then
                ' Editors are detached before their forms close, and all of this happens before
                ' the effects are freed.
                ShowEditorInterface(i, VST_ID_FX1(i), False, VST_Editor(i).Handle, 0, 0)
                VST_Editor(i).Close()
            End If
            If VST_Editor(i + 64) IsNot Nothing Then
                ShowEditorInterface(i, VST_ID_FX2(i), False, VST_Editor(i + 64).Handle, 0, 0)
                VST_Editor(i + 64).Close()
            End If
        Next

        ' The IDs are cleared afterwards whatever code comes back, so every slot counts as empty
        ' from here on.
        ADJS_ErrorCode = MainForm.ADJS.VST.EffectFree(-1)
        For i As Int16 = 1 To 64
            VST_ID_FX1(i) = 0 : VST_ID_FX2(i) = 0
        Next
    End Sub
    ''' <summary>
    ''' Closes both editors of one channel, unloads both effects and clears the enabled flags in
    ''' Preset_TempBuffer; the stored paths and parameters are kept.
    ''' </summary>
    Public Sub UnloadAllVSTEffectsFromChannel(ByVal channel As Int16)
        On Error Resume Next
        'Unload all vst plug-ins
        If VST_Editor(channel) IsNot Nothing Then
            ShowEditorInterface(channel, VST_ID_FX1(channel), False, VST_Editor(channel).Handle, 0, 0)
            VST_Editor(channel).Close()
        End If
        If VST_Editor(channel + 64) IsNot Nothing Then
            ShowEditorInterface(channel, VST_ID_FX2(channel), False, VST_Editor(channel + 64).Handle, 0, 0)
            VST_Editor(channel + 64).Close()
        End If
        If VST_ID_FX1(channel) > 0 Then Unload_VSTEffect1(channel)
        If VST_ID_FX2(channel) > 0 Then Unload_VSTEffect2(channel)
        Preset_TempBuffer.VST1Enabled(channel) = False
        Preset_TempBuffer.VST2Enabled(channel) = False
    End Sub
    ''' <summary>
    ''' Rebuilds both effects of channel from SourcePreset: load from the stored path, enable, apply
    ''' parameters, then disable again if the preset has the effect off.
    ''' </summary>
    Public Sub LoadAllVSTEffectsIntoChannel(ByRef SourcePreset As ClassPreset, ByVal channel As Int16)
        '========================
        'Load vst effect 1 into specific channel
        Audio.SetVSTEffect1Load(channel, SourcePreset.VST1PathInfo(channel))
        ' Enabling happens before the parameters are applied whatever the preset's flag is; the
        ' flag is honoured only afterwards.
        Audio.SetVSTEffect1Enable(channel, True)
        Audio.SetVSTEffect1Parameters(channel, SourcePreset)
        If SourcePreset.VST1Enabled(channel) = False Then Audio.SetVSTEffect1Enable(channel, False)
        'Load vst effect 2 into specific channel
        Audio.SetVSTEffect2Load(channel, SourcePreset.VST2PathInfo(channel))
        Audio.SetVSTEffect2Enable(channel, True)
        Audio.SetVSTEffect2Parameters(channel, SourcePreset)
        If SourcePreset.VST2Enabled(channel) = False Then Audio.SetVSTEffect2Enable(channel, False)
        '========================
    End Sub
    ''' <summary>
    ''' Refreshes the parameter snapshot in Preset_TempBuffer for slot 1 or 2 from the running
    ''' plug-in, using the stored count and program rather than asking the engine again; any other
    ''' vst_slot does nothing.
    ''' </summary>
    Public Sub Update_PresetTempBuffer_WithVSTParameters(ByVal channel As Int16, ByVal vst_id As Int32, ByVal vst_slot As Int16)
        If vst_slot = 1 Then
            ' A stored count of 0 makes this loop run 0 To -1, leaving the list as it is.
            For i As Int16 = 0 To Preset_TempBuffer.VST1ParameterCount(channel) - 1
                Preset_TempBuffer.VST1ParameterList(channel, i) = GetVSTParameterValue(channel, vst_id, Preset_TempBuffer.VST1CurrentProgram(channel), i)
            Next
        ElseIf vst_slot = 2 Then
            For i As Int16 = 0 To Preset_TempBuffer.VST2ParameterCount(channel) - 1
                Preset_TempBuffer.VST2ParameterList(channel, i) = GetVSTParameterValue(channel, vst_id, Preset_TempBuffer.VST2CurrentProgram(channel), i)
            Next
        End If
    End Sub
End Module
