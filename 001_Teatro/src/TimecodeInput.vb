' Dialog that collects a timecode starting with hours, rejecting out-of-range digits as they are
' typed. On confirmation it writes the text into the MainForm grid cell addressed by SfGridSetup's
' target channel and option. For the MTC start or stop option it also converts the text to frames,
' passes that to Audio, and copies the setting across the selection range held in SfGridSetup,
' then closes.
Imports Syncfusion.Windows.Forms.Tools
Public Class TimecodeInput
    Private Sub TimecodeInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centers the dialog over MainForm: with MainForm Top 100 and Height 600 and a dialog
        ' Height 200, Top becomes 100 + 300 - 100 = 300.
        Me.Top = MainForm.Top + (MainForm.Height / 2) - (Me.Height / 2)
        Me.Left = MainForm.Left + (MainForm.Width / 2) - (Me.Width / 2)
    End Sub
    Private Sub medTCInput_MaskCustomValidate(sender As Object, e As MaskCustomValidateArgs) Handles medTCInput.MaskCustomValidate
        'This event is invoked for every key press and hence, allows for custom validation
        Dim value As Integer = Val(e.CurrentCharacter)
        Select Case e.CurrentIndex

            Case 0 'Hours first digit.
                Select Case value

                    ' Limits the first hours digit to 0–2.
                    Case 3 To 9 'Not allowed
                        e.Handled = True
                        e.Accepted = False
                        Exit Select
                End Select

            Case 1 'Hours 2ndt digit.
                Select Case value
                    ' Digits 4–9 are refused only after a leading "2", which caps hours at 23.
                    Case 4 To 9 'Not allowed.

                        If medTCInput.Text.StartsWith("2") Then
                            e.Handled = True
                            e.Accepted = False
                            Exit Select
                        End If
                End Select

            ' These positions accept only 0–5.
            Case 3, 6, 9

                Select Case value
                    Case 6 To 9 'Not allowed
                        e.Handled = True
                        e.Accepted = False
                        Exit Select
                End Select

            ' These positions are not restricted.
            Case 2, 4, 5

        End Select
    End Sub
    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Confirm_Input()
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Leaves only the three separators so the field can be retyped.
        medTCInput.Text = ":::"
        medTCInput.Focus()
    End Sub
    Private Sub medTCInput_KeyUp(sender As Object, e As KeyEventArgs) Handles medTCInput.KeyUp
        ' Enter confirms the input, and any other key is marked handled.
        Select Case e.KeyCode
            Case Keys.Enter
                Confirm_Input()
                Exit Sub
            Case Else
                'Do nothing.
                GoTo skip
        End Select
skip:
        e.Handled = True

    End Sub
    Public Sub Confirm_Input()

        ' Unfilled positions become zeros, so "12:3 :00:00" turns into "12:30:00:00" before
        ' conversion.
        medTCInput.Text = medTCInput.Text.Replace(" ", "0")

        MainForm.SfGrid.Item(SfGridSetup.TC_Input_Target_Channel, SfGridSetup.TC_Input_Target_Option).Text = medTCInput.Text

        ' Options other than MTC start and stop only get the grid text.
        Select Case SfGridSetup.TC_Input_Target_Option
            Case SfGridWrite.SfG_MTCStart
                Audio.SetMTCStartTime(SfGridSetup.TC_Input_Target_Channel, Midi.ConvertTimeStringToFrames(medTCInput.Text))
                SfGridWrite.Copy_Setting_To_Range("MTC Start", SfGridSetup.TC_Input_Target_Channel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)
            Case SfGridWrite.SfG_MTCStop
                Audio.SetMTCStopTime(SfGridSetup.TC_Input_Target_Channel, Midi.ConvertTimeStringToFrames(medTCInput.Text))
                SfGridWrite.Copy_Setting_To_Range("MTC Stop", SfGridSetup.TC_Input_Target_Channel, SfGridSetup.SfGrid_EditSelectionStart, SfGridSetup.SfGrid_EditSelectionEnd)

        End Select
        Me.Close()
    End Sub

End Class
