' Handles the GPIO page of the Preferences form. Three radio buttons choose where pin settings
' come from (registry, playlist buffer or preset temp buffer), and copy, paste and reset act on
' whichever source is checked. Each handler writes to that source, reloads the pins from it, then
' calls SetPIOParameters and refreshes the channel grid, in that order. Shared state such as cell
' styles, choice lists and the copy buffer lives in GPIO. The grid handler limits which cells can
' be edited and which choices they offer, based on each row's direction.
Imports Syncfusion.Windows.Forms.Grid

Partial Public Class Preferences
    Inherits System.Windows.Forms.Form

#Region "General Purpose & Interface"

    ''' <summary>
    ''' Enter moves focus from any of the three serial boxes to the device tabs; other keys are left
    ''' to the text box.
    ''' </summary>
    Private Sub txtPIODeviceSerial1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPIODeviceSerial1.KeyDown, txtPIODeviceSerial2.KeyDown, txtPIODeviceSerial3.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                tabPIODevices.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub rbtnPIOGlobal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnPIOGlobal.Click

        ' Reloading the pins before redrawing makes the grid show the source that was just
        ' selected.
        GPIO.SetPIOsFromRegistry()
        GPIO.SfPIOGrid_UpdateChannelGrid()
    End Sub

    Private Sub rbtnPIOPlaylist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnPIOPlaylist.Click

        GPIO.SetPIOsFromPlaylistBuffer()
        GPIO.SfPIOGrid_UpdateChannelGrid()
    End Sub

    Private Sub rbtnPIOPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnPIOPreset.Click

        GPIO.SetPIOsFromPresetTempBuffer()
        GPIO.SfPIOGrid_UpdateChannelGrid()
    End Sub

    Private Sub btnGPIOCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGPIOCopy.Click

        GPIO.CopyGPIOsToCopyBuffer()
        ' Paste becomes usable once something has been copied.
        btnGPIOPaste.Enabled = True
    End Sub

    Private Sub btnGPIOPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGPIOPaste.Click

        ' The paste target follows the checked radio button; if none is checked, only the
        ' parameter and grid refresh below run.
        If rbtnPIOGlobal.Checked Then
            GPIO.PasteGPIOsFromCopyBuffer_ToRegistry()
            GPIO.SetPIOsFromRegistry()
        ElseIf rbtnPIOPlaylist.Checked Then
            GPIO.PasteGPIOsFromCopyBuffer_ToPlaylistBuffer()
            GPIO.SetPIOsFromPlaylistBuffer()
        ElseIf rbtnPIOPreset.Checked Then
            GPIO.PasteGPIOsFromCopyBuffer_ToPresetTempBuffer()
            GPIO.SetPIOsFromPresetTempBuffer()
        End If
        GPIO.SetPIOParameters()
        GPIO.SfPIOGrid_UpdateChannelGrid()
    End Sub
    Private Sub btnGPIOReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGPIOReset.Click

        Dim devicenumber As Integer = 1
        Dim SelectionCheck As DialogResult

        ' Any UILanguage value other than "english" gets the German text.
        If Main.UILanguage = "english" Then
            ' With Button2 as the default, pressing Enter picks Cancel rather than wiping the
            ' device.
            SelectionCheck = MessageBox.Show("This will remove all settings from the selected GPI/O device!", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        Else
            SelectionCheck = MessageBox.Show("Alle Einstellungen des gewählten GPI/O Gerätes werden entfernt!", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        End If

        If SelectionCheck = DialogResult.Cancel Then Exit Sub

        ' Tab text picks the device; text matching none of these keeps devicenumber at 1.
        Select Case tabPIODevices.SelectedTab.Text
            Case "BMC 1"
                devicenumber = 1
            Case "BMC 2"
                devicenumber = 2
            Case "BMC 3"
                devicenumber = 3
        End Select

        ' Only the selected device is reset, and only within the checked source, which is then
        ' reloaded.
        If rbtnPIOGlobal.Checked Then
            GPIO.ResetGPIORegistry(devicenumber)
            GPIO.SetPIOsFromRegistry()
        ElseIf rbtnPIOPlaylist.Checked Then
            GPIO.ResetGPIOPlaylistBuffer(devicenumber)
            GPIO.SetPIOsFromPlaylistBuffer()
        ElseIf rbtnPIOPreset.Checked Then
            GPIO.ResetGPIOPresetTempBuffer(devicenumber)
            GPIO.SetPIOsFromPresetTempBuffer()
        End If

        GPIO.SetPIOParameters()
        GPIO.SfPIOGrid_UpdateChannelGrid()
    End Sub
    Private Sub chkPIOEnhancedMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPIOExtendedMode.Click

        If chkPIOExtendedMode.Checked Then
            ' Inserting at 1 and 2 puts the device 2 and 3 tabs right after the first tab.
            ' Removing them below detaches the pages, but GPIO still holds them, so they can be
            ' inserted again.
            tabPIODevices.TabPages.Insert(1, GPIO.PIOTabPageDevice2)
            tabPIODevices.TabPages.Insert(2, GPIO.PIOTabPageDevice3)
            lblPIODeviceSerial1.Visible = True
            txtPIODeviceSerial1.Visible = True
        Else
            tabPIODevices.TabPages.Remove(GPIO.PIOTabPageDevice2)
            tabPIODevices.TabPages.Remove(GPIO.PIOTabPageDevice3)
            lblPIODeviceSerial1.Visible = False
            txtPIODeviceSerial1.Visible = False
        End If

    End Sub
    Private Sub chkKeepPresetChanges_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKeepPresetChanges.CheckedChanged

        ' Keeping preset changes makes the warning pointless, so it is cleared and locked.
        ' Unchecking unlocks it but leaves it cleared.
        If chkKeepPresetChanges.Checked Then
            chkWarnIfPresetChanges.Checked = False
            chkWarnIfPresetChanges.Enabled = False
        Else
            chkWarnIfPresetChanges.Enabled = True
        End If

    End Sub
    Private Sub cmbPIOPolling_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPIOPolling.SelectedIndexChanged

        ' Each combo item is read as milliseconds, so an item "100" sets a 100 ms poll.
        GPIO.PIOPollingInMS = CInt(cmbPIOPolling.Items(cmbPIOPolling.SelectedIndex))

        ' A running timer is stopped, given the new interval and started again. A stopped timer
        ' only gets the new interval and stays stopped.
        If MainForm.GPITimer.Enabled = True Then
            MainForm.GPITimer.Enabled = False
            MainForm.GPITimer.Interval = GPIO.PIOPollingInMS
            MainForm.GPITimer.Enabled = True
        Else
            MainForm.GPITimer.Interval = GPIO.PIOPollingInMS
        End If
    End Sub
#End Region

#Region "Grid Specific"

    'making sure the selection of the style of each cell (Control Type in the Cell Type Tab) fit the Text that is to be put in
    Private Sub SfPIOGrid1_CurrentCellActivating(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCurrentCellActivatingEventArgs) Handles SfPIOGrid1.CurrentCellActivating, SfPIOGrid2.CurrentCellActivating, SfPIOGrid3.CurrentCellActivating

        ' Row 0 and column 0 are headers and are never edited.
        If e.RowIndex = 0 Or e.ColIndex = 0 Then Exit Sub 'drop out when triggered by spot on header cell

        ' Defaults to the first grid, then switches to whichever of the three grids raised the
        ' event.
        Dim selectedgrid As GridControl = SfPIOGrid1
        If sender Is SfPIOGrid1 Then selectedgrid = SfPIOGrid1
        If sender Is SfPIOGrid2 Then selectedgrid = SfPIOGrid2
        If sender Is SfPIOGrid3 Then selectedgrid = SfPIOGrid3

        ' The cell's text is stored in shared GPIO state before editing starts.
        GPIO.SfPIOGrid_Original_Cell_Text = selectedgrid(e.RowIndex, e.ColIndex).Text


        Select Case e.ColIndex
            Case GPIO.SfPIOGrid_DirectionColumn
                ' The style comes from the grid model, so setting its color and choice list here
                ' changes that cell itself.
                GPIO.SfPIOGrid_Direction_Style = selectedgrid.Model(e.RowIndex, e.ColIndex)
                GPIO.SfPIOGrid_Direction_Style.BackColor = Color.GhostWhite
                GPIO.SfPIOGrid_Direction_Style.ChoiceList = GPIO.SfPIOGrid_Direction
            Case GPIO.SfPIOGrid_FunctionColumn
                ' A row whose direction is "-" cannot edit its function. Its style is still set,
                ' with no choice list.
                If selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True
                GPIO.SfPIOGrid_Function_Style = selectedgrid.Model(e.RowIndex, e.ColIndex)
                GPIO.SfPIOGrid_Function_Style.BackColor = Color.GhostWhite
                ' The function choices follow the row's direction: "IN" rows get the input
                ' functions and "OUT" rows get the output functions.
                Select Case selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text
                    Case "IN"
                        GPIO.SfPIOGrid_Function_Style.ChoiceList = GPIO.SfPIOGrid_IN_Functions
                    Case "OUT"
                        GPIO.SfPIOGrid_Function_Style.ChoiceList = GPIO.SfPIOGrid_OUT_Functions
                    Case "-"
                        GPIO.SfPIOGrid_Function_Style.ChoiceList = Nothing
                End Select
            Case GPIO.SfPIOGrid_IntervalColumn
                ' Interval, and duration below, can only be edited on rows that are neither "IN"
                ' nor "-", in practice "OUT" rows.
                If selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text = "IN" Then e.Cancel = True
                If selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True
                GPIO.SfPIOGrid_Interval_Style = selectedgrid.Model(e.RowIndex, e.ColIndex)
                GPIO.SfPIOGrid_Interval_Style.BackColor = Color.GhostWhite
                GPIO.SfPIOGrid_Interval_Style.ChoiceList = GPIO.SfPIOGrid_Interval
            Case GPIO.SfPIOGrid_DurationColumn
                If selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text = "IN" Then e.Cancel = True
                If selectedgrid(e.RowIndex, GPIO.SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True
                GPIO.SfPIOGrid_Duration_Style = selectedgrid.Model(e.RowIndex, e.ColIndex)
                GPIO.SfPIOGrid_Duration_Style.BackColor = Color.GhostWhite
                GPIO.SfPIOGrid_Duration_Style.ChoiceList = GPIO.SfPIOGrid_Duration

        End Select
    End Sub

#End Region

End Class
