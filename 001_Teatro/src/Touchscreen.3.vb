' Touchscreen form handlers that turn control presses into calls on the Audio, Main and Presets
' modules. The 32 play buttons share one MouseDown and one MouseUp handler, and each turns the
' button's control name into a number with ReturnButtonNumber. The panic buttons pass fixed number
' ranges to Audio.PanicStop. The preset buttons step through presets.
Imports VB = Microsoft.VisualBasic
Imports System.Exception


Partial Public Class Touchscreen
    Inherits System.Windows.Forms.Form

#Region "Subs and Function"

    Private Sub btnClose_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hiding rather than closing keeps this form instance and its controls alive, so it can be
        ' shown again later.
        Me.Hide()
    End Sub

#Region "Handle Button Presses and Releases"
    ''' <summary>
    ''' The sender is cast directly to Button, so only Button controls may be added to this Handles
    ''' list. Audio is told about the press before Main selects the channel for that number.
    ''' </summary>
    Private Sub btnPlay_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlay9.MouseDown, btnPlay8.MouseDown, btnPlay7.MouseDown, btnPlay6.MouseDown, btnPlay5.MouseDown, btnPlay4.MouseDown, btnPlay32.MouseDown, btnPlay31.MouseDown, btnPlay30.MouseDown, btnPlay3.MouseDown, btnPlay29.MouseDown, btnPlay28.MouseDown, btnPlay27.MouseDown, btnPlay26.MouseDown, btnPlay25.MouseDown, btnPlay24.MouseDown, btnPlay23.MouseDown, btnPlay22.MouseDown, btnPlay21.MouseDown, btnPlay20.MouseDown, btnPlay2.MouseDown, btnPlay19.MouseDown, btnPlay18.MouseDown, btnPlay17.MouseDown, btnPlay16.MouseDown, btnPlay15.MouseDown, btnPlay14.MouseDown, btnPlay13.MouseDown, btnPlay12.MouseDown, btnPlay11.MouseDown, btnPlay10.MouseDown, btnPlay1.MouseDown
        Dim button As Short
        Dim btn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        button = ReturnButtonNumber(btn.Name)

        Audio.PlayButtonPressed(button)
        Main.SelectChannel(button)

    End Sub
    ''' <summary>
    ''' On release only Audio is notified and the selected channel is left as it is. A full press of
    ''' one button goes through this handler and the MouseDown handler with the same number.
    ''' </summary>
    Private Sub btnPlay_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlay9.MouseUp, btnPlay8.MouseUp, btnPlay7.MouseUp, btnPlay6.MouseUp, btnPlay5.MouseUp, btnPlay4.MouseUp, btnPlay32.MouseUp, btnPlay31.MouseUp, btnPlay30.MouseUp, btnPlay3.MouseUp, btnPlay29.MouseUp, btnPlay28.MouseUp, btnPlay27.MouseUp, btnPlay26.MouseUp, btnPlay25.MouseUp, btnPlay24.MouseUp, btnPlay23.MouseUp, btnPlay22.MouseUp, btnPlay21.MouseUp, btnPlay20.MouseUp, btnPlay2.MouseUp, btnPlay19.MouseUp, btnPlay18.MouseUp, btnPlay17.MouseUp, btnPlay16.MouseUp, btnPlay15.MouseUp, btnPlay14.MouseUp, btnPlay13.MouseUp, btnPlay12.MouseUp, btnPlay11.MouseUp, btnPlay10.MouseUp, btnPlay1.MouseUp
        Dim button As Short
        Dim btn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        button = ReturnButtonNumber(btn.Name)

        Audio.PlayButtonReleased(button)

    End Sub
#End Region

#Region "Panic Stop"
    ''' <summary>
    ''' The four range buttons each pass the first and last of a block of eight, together spanning 1
    ''' to 32. StopAll passes that whole span in one call.
    ''' </summary>
    Private Sub btnStop1to8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop1to8.Click
        Audio.PanicStop(1, 8)
    End Sub
    Private Sub btnStop9to16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop9to16.Click
        Audio.PanicStop(9, 16)
    End Sub
    Private Sub btnStop17to24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop17to24.Click
        Audio.PanicStop(17, 24)
    End Sub
    Private Sub btnStop25to32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop25to32.Click
        Audio.PanicStop(25, 32)
    End Sub
    Private Sub btnStopAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStopAll.Click
        Audio.PanicStop(1, 32)
    End Sub
#End Region


    ''' <summary>
    ''' Stepping is left to Presets, so this form keeps no preset index of its own.
    ''' </summary>
    Private Sub btnPresetPlus_Click(sender As Object, e As EventArgs) Handles btnPresetPlus.Click
        Presets.Next_Preset()
    End Sub

    Private Sub btnPresetMinus_Click(sender As Object, e As EventArgs) Handles btnPresetMinus.Click
        Presets.Previous_Preset()
    End Sub

#End Region

End Class
