' Handles edits on three PIO grids, one per device (1 to 3), whose 24 line rows form three 8-line
' ports. When a drop-down list closes with a choice, the new direction, function, interval or
' duration is stored in one of three places picked by the radio buttons: the preset temp buffer,
' the playlist-level fields, or the current-user registry under the GPIO key. Invert checkboxes
' are stored from CurrentCellChanged instead, and they also update the live line-state arrays.
' Checkbox clicks are refused on rows whose direction is "-", and some keys are swallowed in the
' list columns. A cancelled list restores SfPIOGrid_Original_Cell_Text, which must already hold
' the cell's text from before the list opened.
#Region " Imports "

Imports System.Windows.Forms.VisualStyles.VisualStyleElement

#End Region ' Imports

Partial Public Class Preferences
    Inherits System.Windows.Forms.Form

#Region " Super Friendly Form Events - PIO "

    ''' <summary>
    ''' One handler serves all three grids; the sender decides the device number and which grid is
    ''' read and written, so per-device behaviour comes only from the Select Case blocks below.
    ''' </summary>
    Private Sub SfPIOGrid1_CurrentCellCloseDropDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.PopupClosedEventArgs) _
    Handles SfPIOGrid1.CurrentCellCloseDropDown, SfPIOGrid2.CurrentCellCloseDropDown, SfPIOGrid3.CurrentCellCloseDropDown

        ' Starts as the first grid and is reassigned below when the sender matches one of the
        ' three grids.
        Dim GPIOGrid As New Syncfusion.Windows.Forms.Grid.GridControl
        GPIOGrid = SfPIOGrid1
        ' Stays 0 if the sender is none of the three grids, and then no device branch in the
        ' Select Case blocks below matches.
        Dim Selected_Device As Short = 0
        ' Derived from the row index below; a row outside 1 to 24 (for example the header row 0)
        ' leaves it at 0, and then no port branch matches.
        Dim Selected_Port As Integer = 0
        Dim Selected_Row As Integer = 0
        Dim GPI_Name As String = "-"

        ' Row and column are read from this current-cell object throughout, so every write below
        ' targets the cell whose list just closed.
        Dim GridBase As Syncfusion.Windows.Forms.Grid.GridControlBase = TryCast(sender, Syncfusion.Windows.Forms.Grid.GridControlBase)
        Dim CurCell As Syncfusion.Windows.Forms.Grid.GridCurrentCell = GridBase.CurrentCell

        ' In a single-line If, both statements after Then run only when the condition is true, so
        ' the grid and the device number always change together.
        If sender Is SfPIOGrid1 Then GPIOGrid = SfPIOGrid1 : Selected_Device = 1
        If sender Is SfPIOGrid2 Then GPIOGrid = SfPIOGrid2 : Selected_Device = 2
        If sender Is SfPIOGrid3 Then GPIOGrid = SfPIOGrid3 : Selected_Device = 3

        ' Ends the edit and deactivates the cell before any text is read, so the grid cell holds
        ' the value committed from the list when it is read or restored below.
        GPIOGrid.CurrentCell.EndEdit()
        GPIOGrid.CurrentCell.Deactivate(True)

        ' Only a close type of Done counts as a choice; any other close type puts back the text
        ' saved before the list opened.
        If e.PopupCloseType <> Syncfusion.Windows.Forms.PopupCloseType.Done Then

            '' If the user dismissed the list (hit Escape or clicked off the list), reset the value:
            GPIOGrid(CurCell.RowIndex, CurCell.ColIndex).Text = SfPIOGrid_Original_Cell_Text

        Else


            ' Maps the row to its 8-line port: row 12 falls in 9 To 16, giving port 2, and row 17
            ' gives port 3.
            Select Case CurCell.RowIndex

                Case 1 To 8
                    Selected_Port = 1

                Case 9 To 16
                    Selected_Port = 2

                Case 17 To 24
                    Selected_Port = 3

            End Select


            ' The invert column is handled in CurrentCellChanged, not here.
            Select Case CurCell.ColIndex


                '
                ' If the column is the PIO Direction
                '
                Case SfPIOGrid_DirectionColumn

                    ' A direction applies to a whole port, so the other rows of the port are
                    ' synchronized and their options reset first. The hardware direction and the
                    ' port's times are then set, and the device's lines are reset last so the
                    ' Function column reflects the new direction.
                    SfPIOGrid_SynchronizePortDirections(GPIOGrid, CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, CurCell.ColIndex).Text)
                    SfPIOGrid_ResetPortOptions(GPIOGrid, CurCell.RowIndex)

                    SetIODirection(Selected_Device, Selected_Port, GPIOGrid(CurCell.RowIndex, CurCell.ColIndex).Text)

                    ResetPortTimes(Selected_Device, Selected_Port)


                    ' Reset Lines for PIO pages (specifically for Function column)

                    ResetLines(Selected_Device)


                    ' The stored direction is read from the port's first row (1, 9 or 17), which
                    ' holds the new value after synchronization. SetDefaultDirectionParams also
                    ' receives the store name, the device and the port's first and last rows. For
                    ' example, device 2 port 3 in Global mode writes "PIODirectionDevice2Port3"
                    ' and passes rows 17 to 24.
                    Select Case Selected_Device

                        Case 1


                            ' Preset mode writes into Preset_TempBuffer rather than the live
                            ' fields.
                            If rbtnPIOPreset.Checked = True Then

                                If Selected_Port = 1 Then Preset_TempBuffer.PIODirectionDevice1Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 1, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then Preset_TempBuffer.PIODirectionDevice1Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 1, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then Preset_TempBuffer.PIODirectionDevice1Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 1, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            ' Playlist mode writes the form-level direction fields directly.
                            If rbtnPIOPlaylist.Checked = True Then

                                If Selected_Port = 1 Then PIODirectionDevice1Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 1, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then PIODirectionDevice1Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 1, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then PIODirectionDevice1Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 1, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            ' Global mode writes straight to the registry. Each value name matches
                            ' the field name used in the other two modes, so the same setting can
                            ' be found in all three stores.
                            If rbtnPIOGlobal.Checked = True Then

                                If Selected_Port = 1 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port1", GPIOGrid(1, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 1, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port2", GPIOGrid(9, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 1, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice1Port3", GPIOGrid(17, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 1, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                        ' Same steps as device 1, using the device 2 fields and registry value
                        ' names.
                        Case 2


                            If rbtnPIOPreset.Checked = True Then

                                If Selected_Port = 1 Then Preset_TempBuffer.PIODirectionDevice2Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 2, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then Preset_TempBuffer.PIODirectionDevice2Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 2, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then Preset_TempBuffer.PIODirectionDevice2Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 2, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            If rbtnPIOPlaylist.Checked = True Then

                                If Selected_Port = 1 Then PIODirectionDevice2Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 2, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then PIODirectionDevice2Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 2, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then PIODirectionDevice2Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 2, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            If rbtnPIOGlobal.Checked = True Then

                                If Selected_Port = 1 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port1", GPIOGrid(1, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 2, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port2", GPIOGrid(9, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 2, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice2Port3", GPIOGrid(17, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 2, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                        ' Same steps as device 1, using the device 3 fields and registry value
                        ' names.
                        Case 3


                            If rbtnPIOPreset.Checked = True Then

                                If Selected_Port = 1 Then Preset_TempBuffer.PIODirectionDevice3Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 3, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then Preset_TempBuffer.PIODirectionDevice3Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 3, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then Preset_TempBuffer.PIODirectionDevice3Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Preset", 3, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            If rbtnPIOPlaylist.Checked = True Then

                                If Selected_Port = 1 Then PIODirectionDevice3Port1 = GPIOGrid(1, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 3, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then PIODirectionDevice3Port2 = GPIOGrid(9, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 3, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then PIODirectionDevice3Port3 = GPIOGrid(17, SfPIOGrid_DirectionColumn).Text : SetDefaultDirectionParams("Playlist", 3, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                            If rbtnPIOGlobal.Checked = True Then

                                If Selected_Port = 1 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port1", GPIOGrid(1, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 3, 1, 8, GPIOGrid(1, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 2 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port2", GPIOGrid(9, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 3, 9, 16, GPIOGrid(9, SfPIOGrid_DirectionColumn).Text)
                                If Selected_Port = 3 Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODirectionDevice3Port3", GPIOGrid(17, SfPIOGrid_DirectionColumn).Text) : SetDefaultDirectionParams("Global", 3, 17, 24, GPIOGrid(17, SfPIOGrid_DirectionColumn).Text)

                            End If

                    End Select


                    '
                    ' If the column is the PIO Function
                    '
                Case SfPIOGrid_FunctionColumn

                    ' Function, interval and duration are kept per line, with the grid row as the
                    ' array index. The registry value name appends the row number: row 5 on device
                    ' 1 gives "PIOFunctionDevice1Line5".
                    Select Case Selected_Device

                        Case 1 ' SfPIOGrid1

                            ' The three radio-button checks are separate If statements, so each
                            ' checked mode receives the value.
                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOFunctionDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOFunctionDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice1Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text)

                        Case 2 ' SfPIOGrid2

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOFunctionDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOFunctionDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice2Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text)

                        Case 3 ' SfPIOGrid3

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOFunctionDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOFunctionDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOFunctionDevice3Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_FunctionColumn).Text)

                    End Select

                    ' Refreshed after the value is stored so the channel grid shows the new
                    ' function assignment.
                    SfPIOGrid_UpdateChannelGrid()


                    '
                    ' If the column is the PIO Interval
                    '
                Case SfPIOGrid_IntervalColumn

                    ' The interval times are applied for this device and row before the cell text
                    ' is saved to the selected store.
                    SfPIOGrid_SetIntervalTimes(Selected_Device, CurCell.RowIndex)

                    Select Case Selected_Device

                        Case 1 ' SfPIOGrid1

                            ' Row 20 on device 1 in Global mode writes the value name
                            ' "PIOIntervalDevice1Line20".
                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOIntervalDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOIntervalDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice1Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text)

                        Case 2 ' SfPIOGrid2

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOIntervalDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOIntervalDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice2Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text)

                        Case 3 ' SfPIOGrid3

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOIntervalDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIOIntervalDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOIntervalDevice3Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_IntervalColumn).Text)

                    End Select


                    '
                    ' If the column is the PIO Duration
                    '
                Case SfPIOGrid_DurationColumn

                    ' The duration times are applied for this device and row before the cell text
                    ' is saved, in the same order as the interval column.
                    SfPIOGrid_SetDurationTimes(Selected_Device, CurCell.RowIndex)

                    Select Case Selected_Device

                        Case 1 ' SfPIOGrid1

                            ' Indexing by grid row means the per-line arrays must accept indexes
                            ' up to the last line row.
                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIODurationDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIODurationDevice1Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice1Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text)

                        Case 2 ' SfPIOGrid2

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIODurationDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIODurationDevice2Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice2Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text)

                        Case 3 ' SfPIOGrid3

                            If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIODurationDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOPlaylist.Checked = True Then PIODurationDevice3Line(CurCell.RowIndex) = GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text
                            If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIODurationDevice3Line" & CurCell.RowIndex, GPIOGrid(CurCell.RowIndex, SfPIOGrid_DurationColumn).Text)

                    End Select

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Cancels a checkbox click on any row whose direction cell reads "-", so the checkbox on that
    ''' row never toggles. Rows with any other direction text are left to the grid's default
    ''' handling.
    ''' </summary>
    Private Sub SfPIOGrid1_CheckBoxClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) _
    Handles SfPIOGrid1.CheckBoxClick, SfPIOGrid2.CheckBoxClick, SfPIOGrid3.CheckBoxClick

        If sender Is SfPIOGrid1 Then
            ' Setting e.Cancel stops the toggle; Exit Sub skips the checks for the other grids.
            If SfPIOGrid1(e.RowIndex, SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True : Exit Sub
        End If

        If sender Is SfPIOGrid2 Then
            If SfPIOGrid2(e.RowIndex, SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True : Exit Sub
        End If

        If sender Is SfPIOGrid3 Then
            If SfPIOGrid3(e.RowIndex, SfPIOGrid_DirectionColumn).Text = "-" Then e.Cancel = True : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Invert changes are stored here when the current cell changes, not when a list closes,
    ''' because the invert column is a checkbox rather than a list.
    ''' </summary>
    Private Sub SfPIOGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles SfPIOGrid1.CurrentCellChanged, SfPIOGrid2.CurrentCellChanged, SfPIOGrid3.CurrentCellChanged

        Dim GridBase As Syncfusion.Windows.Forms.Grid.GridControlBase = TryCast(sender, Syncfusion.Windows.Forms.Grid.GridControlBase)
        Dim CurCell As Syncfusion.Windows.Forms.Grid.GridCurrentCell = GridBase.CurrentCell

        ' A row index of 0 is excluded, so the header row is never treated as a line.
        If CurCell.ColIndex = SfPIOGrid_InvertColumn And CurCell.RowIndex >= 1 Then

            If sender Is SfPIOGrid1 Then

                ' The inverse status is set before the checkbox value is read and stored.
                SfPIOGrid_SetInverseStatus(1, CurCell.RowIndex)

                ' CellValue is converted implicitly to Boolean. The same value goes to the
                ' selected store and to the live line-state array for this device.
                Dim hw As Boolean = SfPIOGrid1(CurCell.RowIndex, SfPIOGrid_InvertColumn).CellValue
                If hw = True Then
                    ' The preset and playlist stores are written only in their own modes.
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice1Line(CurCell.RowIndex) = True
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice1Line(CurCell.RowIndex) = True
                    ' The line-state array is set in every mode, so the live state follows the
                    ' checkbox even when only the registry is written.
                    GPILineStateDevice1(CurCell.RowIndex) = True
                Else
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice1Line(CurCell.RowIndex) = False
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice1Line(CurCell.RowIndex) = False
                    GPILineStateDevice1(CurCell.RowIndex) = False
                End If

                ' CStr(hw) stores the text "True" or "False" in the registry, not a number.
                If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice1Line" & CurCell.RowIndex, CStr(hw))

            End If

            ' Same steps for device 2, using its invert array and line-state array.
            If sender Is SfPIOGrid2 Then

                SfPIOGrid_SetInverseStatus(2, CurCell.RowIndex)

                Dim hw As Boolean = SfPIOGrid2(CurCell.RowIndex, SfPIOGrid_InvertColumn).CellValue
                If hw = True Then
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice2Line(CurCell.RowIndex) = True
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice2Line(CurCell.RowIndex) = True
                    GPILineStateDevice2(CurCell.RowIndex) = True
                Else
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice2Line(CurCell.RowIndex) = False
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice2Line(CurCell.RowIndex) = False
                    GPILineStateDevice2(CurCell.RowIndex) = False
                End If

                If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice2Line" & CurCell.RowIndex, CStr(hw))

            End If

            ' Same steps for device 3, using its invert array and line-state array.
            If sender Is SfPIOGrid3 Then

                SfPIOGrid_SetInverseStatus(3, CurCell.RowIndex)

                Dim hw As Boolean = SfPIOGrid3(CurCell.RowIndex, SfPIOGrid_InvertColumn).CellValue
                If hw = True Then
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice3Line(CurCell.RowIndex) = True
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice3Line(CurCell.RowIndex) = True
                    GPILineStateDevice3(CurCell.RowIndex) = True
                Else
                    If rbtnPIOPreset.Checked = True Then Preset_TempBuffer.PIOInvertDevice3Line(CurCell.RowIndex) = False
                    If rbtnPIOPlaylist.Checked = True Then PIOInvertDevice3Line(CurCell.RowIndex) = False
                    GPILineStateDevice3(CurCell.RowIndex) = False
                End If

                If rbtnPIOGlobal.Checked = True Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\GPIO", "PIOInvertDevice3Line" & CurCell.RowIndex, CStr(hw))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Swallows the Back, Delete, Left and Right keys in the four list columns, so values there
    ''' change through the list rather than by typed editing; keys in other columns pass through.
    ''' </summary>
    Private Sub SfPIOGrid1_CurrentCellKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles SfPIOGrid1.CurrentCellKeyDown, SfPIOGrid2.CurrentCellKeyDown, SfPIOGrid3.CurrentCellKeyDown

        Dim GridBase As Syncfusion.Windows.Forms.Grid.GridControlBase = TryCast(sender, Syncfusion.Windows.Forms.Grid.GridControlBase)
        Dim CurCell As Syncfusion.Windows.Forms.Grid.GridCurrentCell = GridBase.CurrentCell

        Select Case CurCell.ColIndex
            Case SfPIOGrid_DirectionColumn, SfPIOGrid_FunctionColumn, SfPIOGrid_IntervalColumn, SfPIOGrid_DurationColumn
                ' The key is matched by its enum name as text, so "Back" is Keys.Back and "Delete"
                ' is Keys.Delete.
                Select Case e.KeyCode.ToString
                    Case "Back", "Delete", "Left", "Right"
                        ' SuppressKeyPress also stops the matching KeyPress, so the key does not
                        ' reach the cell.
                        e.SuppressKeyPress = True
                End Select
        End Select

    End Sub

#End Region ' Super Friendly Form Events - PIO

End Class
