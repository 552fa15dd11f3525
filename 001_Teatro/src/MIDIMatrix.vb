''' <summary>
''' Shows two check-box grids, MIDI In and MIDI Out, for the channel held in main.SelectedChannel,
''' and keeps each in step with a 128-character string of "0" and "1" in Preset_TempBuffer. Populate
''' methods copy a channel's string into the grid, and CurrentCellChanged handlers rebuild the whole
''' string from every cell after an edit. Each grid maps cell (row, col) to index (row-1)*12+(col-1)
''' over 11 rows of 12 columns, where row 11 stops at column 8, giving exactly 128 cells. Mouse
''' hover paints one cell and remembers it in per-grid fields so the old highlight can be cleared.
''' Closing only hides the form, so the same instance and its state are reused.
''' </summary>
Public Class MIDIMatrix
    ''' <summary>
    ''' Last hovered cell in the In grid, starting at (1,1); MouseMove repaints it GhostWhite once
    ''' the pointer moves elsewhere.
    ''' </summary>
    Private SfGridMidiIn_Previous_Row_Selection As Integer = 1
    Private SfGridMidiIn_Previous_Column_Selection As Integer = 1

    ''' <summary>
    ''' Same hover memory for the Out grid, kept apart so the two grids never clear each other's
    ''' highlight.
    ''' </summary>
    Private SfGridMidiOut_Previous_Row_Selection As Integer = 1
    Private SfGridMidiOut_Previous_Column_Selection As Integer = 1

    Private Sub MIDIMatrix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the form over MainForm; the halves are Doubles that are converted back to
        ' Integer on assignment.
        Me.Top = MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2)
        Me.Left = MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2)
    End Sub

    Private Sub MIDIMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reloads both grids from the buffer on every activation, so a channel changed elsewhere
        ' shows when the form regains focus.
        PopulateMidiInMatrix(main.SelectedChannel)
        PopulateMidiOutMatrix(main.SelectedChannel)

    End Sub

    Private Sub MIDIMatrix_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hiding and cancelling keeps the form object alive, so later shows reuse it rather than
        ' needing a new instance.
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub hscMidiMatrixChannelNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hscMidiMatrixChannelNumber.ValueChanged
        ' Returns early when the value already equals the selected channel, so SelectChannel runs
        ' only on a real change.
        If main.SelectedChannel = hscMidiMatrixChannelNumber.Value Then Exit Sub
        Call main.SelectChannel(CShort(hscMidiMatrixChannelNumber.Value))

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub chkAlwaysOnTop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlwaysOnTop.CheckedChanged
        Me.TopMost = chkAlwaysOnTop.Checked
        ' CStr stores the Boolean as the text "True" or "False".
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MidiMatrixAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))
    End Sub

#Region "Midi In Matrix"

    Private Sub SfGridMidiInMatrix_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SfGridMidiInMatrix.MouseMove
        Dim ptAbs As New Point(e.X, e.Y)
        Dim row As Integer = 0
        Dim col As Integer = 0

        Call SfGridMidiInMatrix.PointToRowCol(ptAbs, row, col)
        ' Row 0 and column 0 are header cells and are never highlighted or counted.
        If row = 0 Or col = 0 Then Exit Sub

        ' Row 11 has only 8 data cells; columns 9 to 12 there lie past index 127.
        If row = 11 And col > 8 Then Exit Sub


        SfGridMidiInMatrix.Item(row, col).BackColor = SfGridSetup.T4_GrayBlue

        ' Only when the pointer enters a new cell is the old one reset, so moving within one cell
        ' does not flicker.
        If row <> SfGridMidiIn_Previous_Row_Selection Or col <> SfGridMidiIn_Previous_Column_Selection Then
            SfGridMidiInMatrix.Item(SfGridMidiIn_Previous_Row_Selection, SfGridMidiIn_Previous_Column_Selection).BackColor = Color.GhostWhite
            SfGridMidiIn_Previous_Row_Selection = row
            SfGridMidiIn_Previous_Column_Selection = col
        End If

        Dim dataindex As Integer
        ' Row-major index: row 11, column 8 gives 10*12+7 = 127, the last cell.
        dataindex = ((row - 1) * 12) + (col - 1)

        ' Shows the column header text followed by the row header text and the index, for example
        ' "(13)" for row 2, column 2.
        If dataindex < 128 Then
            MidiInMatrixValue.Text = SfGridMidiInMatrix.Item(0, col).Text + SfGridMidiInMatrix.Item(row, 0).Text + " (" + (dataindex).ToString + ")"
        Else
            MidiInMatrixValue.Text = ""
        End If

    End Sub

    Private Sub SfGridMidiInMatrix_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SfGridMidiInMatrix.MouseLeave
        ' Clears the highlight left by MouseMove; the stored position stays as is and is reset on
        ' the next move.
        SfGridMidiInMatrix.Item(SfGridMidiIn_Previous_Row_Selection, SfGridMidiIn_Previous_Column_Selection).BackColor = Color.GhostWhite

    End Sub

    Private Sub SfGridMidiInMatrix_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SfGridMidiInMatrix.CurrentCellChanged
        Dim grid As Syncfusion.Windows.Forms.Grid.GridControlBase = TryCast(sender, Syncfusion.Windows.Forms.Grid.GridControlBase)
        Dim currentcell As Syncfusion.Windows.Forms.Grid.GridCurrentCell = grid.CurrentCell

        ' Rebuilds the full string in the same row-major order Populate reads, so character n
        ' always belongs to cell index n.
        Dim V As String = ""
        For row As Integer = 1 To 11
            For col As Integer = 1 To 12
                ' Leaves only the inner loop, which is enough since row 11 is the final row.
                If row = 11 And col > 8 Then
                    Exit For
                End If
                If SfGridMidiInMatrix.Item(row, col).CellValue Then
                    V = V & "1"
                Else
                    V = V & "0"
                End If
            Next
        Next
        ' Writes the rebuilt string under the currently selected channel, not a channel passed in.
        Preset_TempBuffer.MidiInMatrix(main.SelectedChannel) = V

    End Sub

    ''' <summary>
    ''' Reads one character per cell with Substring, so the channel's string must hold at least 128
    ''' characters; any character other than "1" unticks the cell.
    ''' </summary>
    Public Sub PopulateMidiInMatrix(ByVal channel As Short)
        Dim B As Integer = 0
        Dim V As String = Preset_TempBuffer.MidiInMatrix(channel)
        SfGridMidiInMatrix.BeginUpdate()
        For row As Integer = 1 To 11
            For col As Integer = 1 To 12
                If row = 11 And col > 8 Then
                    Exit For
                End If
                If V.Substring(B, 1) = "1" Then
                    SfGridMidiInMatrix.Item(row, col).CellValue = True
                Else
                    SfGridMidiInMatrix.Item(row, col).CellValue = False
                End If
                B += 1
            Next
        Next
        SfGridMidiInMatrix.EndUpdate()
        ' BeginUpdate and EndUpdate batch the 128 cell writes; Refresh then repaints the grid
        ' once.
        SfGridMidiInMatrix.Refresh()


    End Sub

    Private Sub btnClearAllMidiInMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAllMidiInMatrix.Click
        Dim V As String = ""

        ' Builds 128 zeros, one per cell, matching the length Populate expects.
        For n As Integer = 0 To 127
            V = V & "0"
        Next
        Preset_TempBuffer.MidiInMatrix(main.SelectedChannel) = V
        ' Repopulating makes the grid show the cleared buffer straight away.
        PopulateMidiInMatrix(main.SelectedChannel)

    End Sub
#End Region

#Region "Midi Out Matrix"


    ''' <summary>
    ''' Mirrors the In grid's hover logic, using the Out grid's own previous-cell fields and value
    ''' label.
    ''' </summary>
    Private Sub SfGridMidiOutMatrix_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SfGridMidiOutMatrix.MouseMove
        Dim ptAbs As New Point(e.X, e.Y)
        Dim row As Integer = 0
        Dim col As Integer = 0

        Call SfGridMidiOutMatrix.PointToRowCol(ptAbs, row, col)
        If row = 0 Or col = 0 Then Exit Sub

        If row = 11 And col > 8 Then Exit Sub


        SfGridMidiOutMatrix.Item(row, col).BackColor = SfGridSetup.T4_GrayBlue

        If row <> SfGridMidiOut_Previous_Row_Selection Or col <> SfGridMidiOut_Previous_Column_Selection Then
            SfGridMidiOutMatrix.Item(SfGridMidiOut_Previous_Row_Selection, SfGridMidiOut_Previous_Column_Selection).BackColor = Color.GhostWhite
            SfGridMidiOut_Previous_Row_Selection = row
            SfGridMidiOut_Previous_Column_Selection = col
        End If

        Dim dataindex As Integer
        dataindex = ((row - 1) * 12) + (col - 1)

        If dataindex < 128 Then
            MidiOutMatrixValue.Text = SfGridMidiOutMatrix.Item(0, col).Text + SfGridMidiOutMatrix.Item(row, 0).Text + " (" + (dataindex).ToString + ")"
        Else
            MidiOutMatrixValue.Text = ""
        End If


    End Sub

    Private Sub SfGridMidiOutMatrix_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SfGridMidiOutMatrix.MouseLeave
        SfGridMidiOutMatrix.Item(SfGridMidiOut_Previous_Row_Selection, SfGridMidiOut_Previous_Column_Selection).BackColor = Color.GhostWhite
    End Sub

    ''' <summary>
    ''' Same serialisation as the In grid, written to MidiOutMatrix for the selected channel.
    ''' </summary>
    Private Sub SfGridMidiOutMatrix_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SfGridMidiOutMatrix.CurrentCellChanged
        Dim grid As Syncfusion.Windows.Forms.Grid.GridControlBase = TryCast(sender, Syncfusion.Windows.Forms.Grid.GridControlBase)
        Dim currentcell As Syncfusion.Windows.Forms.Grid.GridCurrentCell = grid.CurrentCell

        Dim V As String = ""
        For row As Integer = 1 To 11
            For col As Integer = 1 To 12
                If row = 11 And col > 8 Then
                    Exit For
                End If
                If SfGridMidiOutMatrix.Item(row, col).CellValue Then
                    V = V & "1"
                Else
                    V = V & "0"
                End If
            Next
        Next
        Preset_TempBuffer.MidiOutMatrix(main.SelectedChannel) = V

    End Sub

    ''' <summary>
    ''' Same layout and length rule as PopulateMidiInMatrix, read from MidiOutMatrix.
    ''' </summary>
    Public Sub PopulateMidiOutMatrix(ByVal channel As Short)
        Dim B As Integer = 0
        Dim V As String = Preset_TempBuffer.MidiOutMatrix(channel)
        SfGridMidiOutMatrix.BeginUpdate()
        For row As Integer = 1 To 11
            For col As Integer = 1 To 12
                If row = 11 And col > 8 Then
                    Exit For
                End If
                If V.Substring(B, 1) = "1" Then
                    SfGridMidiOutMatrix.Item(row, col).CellValue = True
                Else
                    SfGridMidiOutMatrix.Item(row, col).CellValue = False
                End If
                B += 1
            Next
        Next
        SfGridMidiOutMatrix.EndUpdate()
        SfGridMidiOutMatrix.Refresh()


    End Sub

    ''' <summary>
    ''' Resets only the selected channel's Out string and redraws; the In matrix is untouched.
    ''' </summary>
    Private Sub btnClearAllMidiOutMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAllMidiOutMatrix.Click
        Dim V As String = ""

        For n As Integer = 0 To 127
            V = V & "0"
        Next
        Preset_TempBuffer.MidiOutMatrix(main.SelectedChannel) = V
        PopulateMidiOutMatrix(main.SelectedChannel)

    End Sub

#End Region

End Class
