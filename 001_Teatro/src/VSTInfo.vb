''' <summary>
''' Hosts one VST effect on the channel in Main.SelectedChannel through MainForm.ADJS.VST. It loads
''' a plugin picked in a file dialog, embeds its editor in pnlVSTEditor, and lists effect, program
''' and parameter details in lstVSTInfo. A trackbar sets one parameter's value, and a checkbox
''' enables or disables the effect. All handlers share VST_Info_ID; the load, unload and info
''' handlers act only when it is above zero. Closing, reloading and unloading all tear the effect
''' down in the same order: hide the editor, disable the effect, then free it.
''' </summary>
Public Class VSTInfo


    ''' <summary>
    ''' Holds the id returned by EffectLoad, with 0 meaning no effect is loaded. Unload and reload
    ''' clear it back to 0 only when EffectFree returns 0.
    ''' </summary>
    Public VST_Info_ID As Integer = 0

    Private Sub VSTInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs the same three-step tear-down as unload, but without the id check or a look at
        ' EffectFree's result. These calls are made even when VST_Info_ID is 0.
        MainForm.ADJS.VST.EditorShow(Main.SelectedChannel, VST_Info_ID, False, pnlVSTEditor.Handle, 0, 0)
        MainForm.ADJS.VST.EffectEnable(Main.SelectedChannel, VST_Info_ID, False, 0)
        MainForm.ADJS.VST.EffectFree(VST_Info_ID)
    End Sub

    Private Sub btnLoadVST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadVST.Click
        Dim filepath As String = Nothing

        ' Any effect already loaded is torn down first, so this form keeps a single effect. Even
        ' if the free fails and the id is kept, EffectLoad below replaces it.
        If VST_Info_ID > 0 Then
            MainForm.ADJS.VST.EditorShow(Main.SelectedChannel, VST_Info_ID, False, pnlVSTEditor.Handle, 0, 0)
            MainForm.ADJS.VST.EffectEnable(Main.SelectedChannel, VST_Info_ID, False, 0)
            ADJS_ErrorCode = MainForm.ADJS.VST.EffectFree(VST_Info_ID)
            If ADJS_ErrorCode = 0 Then VST_Info_ID = 0
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "VST_Disabled", Main.SelectedChannel)
        End If
        filepath = VST.Load_VST_Dialog  ' open file dialog to select the VST

        ' A result of zero or below counts as a failed load. In that case the editor stays hidden
        ' and the form width is left unchanged.
        VST_Info_ID = MainForm.ADJS.VST.EffectLoad(Main.SelectedChannel, filepath, True)

        If VST_Info_ID > 0 Then

            Dim vsti_editorinfo As New AudioDjStudio.VstEditorInfo

            MainForm.ADJS.VST.EditorShow(Main.SelectedChannel, VST_Info_ID, True, pnlVSTEditor.Handle, 0, 0)
            MainForm.ADJS.VST.EditorGetInfo(Main.SelectedChannel, VST_Info_ID, vsti_editorinfo)

            ' The form is resized to fit the embedded editor beside the list, plus a 38-pixel
            ' margin. For example, an editor 400 wide and a list 250 wide give a width of 688.
            Me.Width = vsti_editorinfo.nEditorWidth + lstVSTInfo.Width + 38

        End If

    End Sub

    Private Sub btnUnloadVST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnloadVST.Click
        If VST_Info_ID > 0 Then
            MainForm.ADJS.VST.EditorShow(Main.SelectedChannel, VST_Info_ID, False, pnlVSTEditor.Handle, 0, 0)
            MainForm.ADJS.VST.EffectEnable(Main.SelectedChannel, VST_Info_ID, False, 0)
            ADJS_ErrorCode = MainForm.ADJS.VST.EffectFree(VST_Info_ID)
            ' The id is cleared only when the free succeeds; the result is reported either way.
            If ADJS_ErrorCode = 0 Then
                VST_Info_ID = 0
            End If
            ADJS_ReportAudioErrors(ADJS_ErrorCode, "VST Unloaded", Main.SelectedChannel)
            ' If the box was checked, unchecking it raises chkVSTActive_CheckedChanged. That
            ' handler calls EnableVSTEffect with False for the current id, which is already 0 when
            ' the free succeeded.
            chkVSTActive.Checked = False
        End If

    End Sub

    Private Sub btnVSTInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVSTInfo.Click

        Dim vsti_info As New AudioDjStudio.VstEffectInfo
        Dim returnstring As String = ""

        If VST_Info_ID > 0 Then
            lstVSTInfo.Items.Clear()


            ' The three text fields come from separate GetInfoString calls. A blank row then
            ' separates them from the numeric fields, which GetInfo fills into vsti_info.
            returnstring = MainForm.ADJS.VST.GetInfoString(Main.SelectedChannel, VST_Info_ID, AudioDjStudio.enumVstInfo.eName)
            lstVSTInfo.Items.Add("Effect Name: " & returnstring)


            returnstring = MainForm.ADJS.VST.GetInfoString(Main.SelectedChannel, VST_Info_ID, AudioDjStudio.enumVstInfo.eProductName)
            lstVSTInfo.Items.Add("Product Name: " & returnstring)

            returnstring = MainForm.ADJS.VST.GetInfoString(Main.SelectedChannel, VST_Info_ID, AudioDjStudio.enumVstInfo.eVendorName)
            lstVSTInfo.Items.Add("Vendor Name: " & returnstring)

            lstVSTInfo.Items.Add("")

            MainForm.ADJS.VST.GetInfo(Main.SelectedChannel, VST_Info_ID, vsti_info)


            lstVSTInfo.Items.Add("Unique ID: " & vsti_info.nRegisteredUniqueID)
            lstVSTInfo.Items.Add("Effect Version: " & vsti_info.nVersion)
            lstVSTInfo.Items.Add("VST Version: " & vsti_info.nVstVersion)
            lstVSTInfo.Items.Add("VST supported up to: " & vsti_info.nVstMaxSupportedVersion)
            lstVSTInfo.Items.Add("Input Channels: " & vsti_info.nInputChannels)
            lstVSTInfo.Items.Add("Output Channels: " & vsti_info.nOutputChannels)
            lstVSTInfo.Items.Add("Initial Delay: " & vsti_info.nInitialDelay)
            lstVSTInfo.Items.Add("Underlying AEffect : " & vsti_info.ptrUnderlyingAEffect)
        End If

    End Sub

    Private Sub btnVSTParameterInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVSTParameterInfo.Click

        Dim currentprogramid As Short = 0
        Dim numparams As Short = 0
        Dim paramlabel As String = "n.a."
        Dim paramname As String = "n.a."
        Dim paramdisplay As String = "n.a."
        Dim currentparamval As Single = 0.0
        Dim defaultparamval As Single = 0.0
        Dim i As Short

        If VST_Info_ID > 0 Then
            lstVSTInfo.Items.Clear()
            ' Parameters are listed for the current program only. When the count is 0, the loop
            ' runs from 0 to -1, so its body never executes and only the count row is shown.
            currentprogramid = MainForm.ADJS.VST.ProgramGetCurrent(Main.SelectedChannel, VST_Info_ID)
            numparams = MainForm.ADJS.VST.ProgramParamsGetCount(Main.SelectedChannel, VST_Info_ID, currentprogramid)
            lstVSTInfo.Items.Add("Number of Parameters: " & numparams)

            For i = 0 To numparams - 1
                lstVSTInfo.Items.Add("")
                lstVSTInfo.Items.Add("Parameter No.: " & i)
                paramdisplay = MainForm.ADJS.VST.ProgramParamGetInfo(Main.SelectedChannel, VST_Info_ID, currentprogramid, i, AudioDjStudio.enumVstParamInfo.eText)
                paramlabel = MainForm.ADJS.VST.ProgramParamGetInfo(Main.SelectedChannel, VST_Info_ID, currentprogramid, i, AudioDjStudio.enumVstParamInfo.eLabel)
                paramname = MainForm.ADJS.VST.ProgramParamGetInfo(Main.SelectedChannel, VST_Info_ID, currentprogramid, i, AudioDjStudio.enumVstParamInfo.eName)

                ' These two calls fill the Single variables passed as their last argument, and
                ' those values are shown below.
                MainForm.ADJS.VST.ProgramParamGetValue(Main.SelectedChannel, VST_Info_ID, currentprogramid, i, currentparamval)
                MainForm.ADJS.VST.ProgramParamGetDefaultValue(Main.SelectedChannel, VST_Info_ID, currentprogramid, i, defaultparamval)

                lstVSTInfo.Items.Add("Info Display: " & paramdisplay)
                lstVSTInfo.Items.Add("Info Label: " & paramlabel)
                lstVSTInfo.Items.Add("Info Name: " & paramname)

                lstVSTInfo.Items.Add("Current Value: " & currentparamval)
                lstVSTInfo.Items.Add("Default Value: " & defaultparamval)
            Next

        End If

    End Sub

    Private Sub btnVSTProgramInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVSTProgramInfo.Click

        Dim numPrograms As Short = 0
        Dim currentProgramName As String = "n.a."
        Dim currnetProgramID As Short = 0

        ' Unlike the other info handlers, this one clears the list before checking the id, so the
        ' list is left empty when no effect is loaded.
        lstVSTInfo.Items.Clear()

        If VST_Info_ID > 0 Then
            numPrograms = MainForm.ADJS.VST.ProgramsGetCount(Main.SelectedChannel, VST_Info_ID)
            lstVSTInfo.Items.Add("Number of Programs: " & numPrograms)


            currnetProgramID = MainForm.ADJS.VST.ProgramGetCurrent(Main.SelectedChannel, VST_Info_ID)
            lstVSTInfo.Items.Add("Current Program: " & currnetProgramID)

            currentProgramName = MainForm.ADJS.VST.ProgramNameGet(Main.SelectedChannel, VST_Info_ID, currnetProgramID)
            lstVSTInfo.Items.Add("Program Name: " & currentProgramName)

        End If
    End Sub

    Private Sub tbarVSTValue_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarVSTValue.Scroll
        Dim cval As Single
        Dim cpid As Short = 0


        ' The current program is read on every scroll. There is no check that an effect is loaded.
        cpid = MainForm.ADJS.VST.ProgramGetCurrent(Main.SelectedChannel, VST_Info_ID)

        ' The scale comes from the combo box text through Val, which gives 0 for non-numeric text
        ' and so selects the plain value/100 mapping. For example, a trackbar value of 50 with
        ' scale 2 gives 50/(50*2) = 0.5.
        cval = ConvertLinearToLog(tbarVSTValue.Value, Val(cmbVSTValueScale.Text))
        lblVSTValue.Text = cval

        ' The parameter index is the up-down control's value narrowed to Int16.
        VST.SetVSTParameterValue(Main.SelectedChannel, VST_Info_ID, cpid, Convert.ToInt16(updVSTParameter.Value), cval)

    End Sub

    Private Sub chkVSTActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVSTActive.CheckedChanged

        ' Both branches pass the same id and 0; only the enable flag differs.
        If chkVSTActive.Checked = True Then
            VST.EnableVSTEffect(Main.SelectedChannel, VST_Info_ID, True, 0)
        Else
            VST.EnableVSTEffect(Main.SelectedChannel, VST_Info_ID, False, 0)
        End If


    End Sub

    ''' <summary>
    ''' Maps a trackbar position, expected as 0 to 100, to a value from 0 to 1. Inputs of 0 or below
    ''' return the default 0, and so does any exception, because the Catch block is empty.
    ''' </summary>
    Public Function ConvertLinearToLog(ByVal value As Single, ByVal scalefactor As Integer) As Single

        Try
            If value > 0 Then
                If scalefactor > 0 Then
                    ' For example, 25 with scale 1 gives 25/75 ≈ 0.333, and with scale 3 gives
                    ' 25/225 ≈ 0.111. A value of 100 divides by zero in Single arithmetic, which
                    ' gives Infinity rather than an exception.
                    ConvertLinearToLog = value / ((100 - value) * scalefactor)
                Else
                    ConvertLinearToLog = value / 100
                End If

                ' The clamp keeps results near or at 100 within 1. For example, 90 with scale 1
                ' gives 9, which is cut to 1, and Infinity is cut to 1 as well.
                If ConvertLinearToLog > 1 Then ConvertLinearToLog = 1
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
