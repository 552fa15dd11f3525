' Lets the user pick the channel grid's column header text or background color, starting from the
' current color; an accepted choice updates the shared header style and reapplies it across row 0
' of every column.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports PIEHID32Net
Imports C1.Win.C1FlexGrid

Partial Module Grid

    Sub ChangeGlobalColumnHeaderFontColorDialog()
        With MainForm.ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            .Color = GlobalColumnHeaderStyle.ForeColor

            ' Any result other than Cancel counts as acceptance, so the style changes only when
            ' the user confirms.
            If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                GlobalColumnHeaderStyle.ForeColor = .Color
                SetGlobalColumnHeaderStyle()
            End If
        End With
    End Sub

    Sub ChangeGlobalColumnHeaderBackColorDialog()
        With MainForm.ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            .Color = GlobalColumnHeaderStyle.BackColor

            If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                GlobalColumnHeaderStyle.BackColor = .Color
                SetGlobalColumnHeaderStyle()
            End If
        End With
    End Sub

    Sub SetGlobalColumnHeaderStyle()
        With ChannelGrid
            ' Repainting is suspended while each column is restyled, so the grid redraws once.
            .BeginUpdate()
            For i As Integer = 0 To ChannelGrid.Cols.Count - 1
                ' Row 0 of every column, index 0 included, gets the style by name.
                ChannelGrid.SetCellStyle(0, i, "GlobalColumnHeaderStyle")
            Next
            .EndUpdate()
        End With
    End Sub

End Module
