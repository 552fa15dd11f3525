' Lets the user change the grid font, text color, border color and row background through the main
' form's shared font and color dialogs. Each routine seeds its dialog with the current
' GlobalGridStyle value. On any result other than Cancel, it writes the choice into the shared
' style objects and then calls SetGlobalGridStyle, or SetGlobalColumnHeaderStyle as well when
' borders change.
Imports C1.Win.C1FlexGrid

Partial Module Grid


    Public Sub ChangeGlobalGridFontDialog()
        With My.Forms.MainForm.FontDialog1
            .AllowScriptChange = False
            .FontMustExist = True
            .ScriptsOnly = False
            .ShowEffects = True
            .ShowColor = False
            .Font = GlobalGridStyle.Font
            If .ShowDialog() <> DialogResult.Cancel Then
                ' Each of the two styles gets its own new Font built from the dialog's name, size
                ' and style.
                GlobalGridStyle.Font = New Font(.Font.Name, .Font.Size, .Font.Style)
                GlobalGridAlternatingStyle.Font = New Font(.Font.Name, .Font.Size, .Font.Style)
                SetGlobalGridStyle()
            End If
        End With

    End Sub

    Public Sub ChangeGlobalGridFontColorDialog()
        With My.Forms.MainForm.ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            .Color = GlobalGridStyle.ForeColor
            If .ShowDialog() <> DialogResult.Cancel Then
                GlobalGridStyle.ForeColor = .Color
                GlobalGridAlternatingStyle.ForeColor = .Color
                SetGlobalGridStyle()
            End If
        End With
    End Sub


    Public Sub ChangeGlobalGridBordersDialog()
        With My.Forms.MainForm.ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            .Color = GlobalGridStyle.Border.Color
            If .ShowDialog <> DialogResult.Cancel Then
                ' The border color goes to every channel-number state style, the selection style
                ' and the header style, so all borders match.
                ChannelNumberPlayStyle.Border.Color = .Color
                ChannelNumberPauseStyle.Border.Color = .Color
                ChannelNumberStopStyle.Border.Color = .Color
                ChannelNumberEndStyle.Border.Color = .Color
                ChannelSelectionStyle.Border.Color = .Color
                GlobalGridStyle.Border.Color = .Color
                GlobalGridAlternatingStyle.Border.Color = .Color
                GlobalColumnHeaderStyle.Border.Color = .Color
                SetGlobalGridStyle()
                SetGlobalColumnHeaderStyle()
            End If
        End With
    End Sub


    Public Sub ChangeGlobalRowColorDialog()
        With My.Forms.MainForm.ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            .Color = GlobalGridStyle.BackColor
            If .ShowDialog <> DialogResult.Cancel Then
                ' Only GlobalGridStyle's back color changes; GlobalGridAlternatingStyle keeps its
                ' own, unlike font and fore color.
                GlobalGridStyle.BackColor = .Color
                SetGlobalGridStyle()
            End If
        End With
    End Sub

End Module
