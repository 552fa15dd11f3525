' Lets the user pick which columns of the main form's SfGrid are visible, using a dialog with one
' checkbox per column, each tied to an SfG_ column index. A checkbox click goes through its own
' handler into Show_Hide_Columns, which sets that one column's Hidden flag and then reapplies the
' fixed-column setting. Two bulk methods copy state in opposite directions:
' Set_Checkboxes_Based_On_Column_Status reads the grid into the checkboxes, and
' Show_Hide_Columns_Based_On_Checkboxes writes the checkboxes into the grid. The grid's Hidden
' flags are the shared state. Closing only hides the dialog, so its checkbox values last between
' showings.
Imports Teatro.SfGridWrite
Public Class ColumnsSetup
    ''' <summary>
    ''' Runs on Load, so the dialog is centred once, over wherever MainForm is at that moment. Later
    ''' showings of the same hidden instance keep that first position even if MainForm has moved
    ''' since.
    ''' </summary>
    Private Sub ColumnSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Puts the dialog's vertical centre on MainForm's vertical centre. For example, with
        ' MainForm.Top 100, MainForm.Height 600 and a dialog height of 200, the result is 100 +
        ' 300 - 100 = 300. The "/" operator gives a Double, so an odd height leaves a .5 that is
        ' rounded when it is assigned to the Integer Top.
        Me.Top = MainForm.Top + MainForm.Height / 2 - Me.Height / 2
        ' Works the same way horizontally. With MainForm.Left 50, MainForm.Width 800 and a dialog
        ' width of 300, the result is 50 + 400 - 150 = 300.
        Me.Left = MainForm.Left + MainForm.Width / 2 - Me.Width / 2

    End Sub

    ''' <summary>
    ''' The handler name is lower case but it is wired to btnClose through Handles, so renaming the
    ''' method does not break the link.
    ''' </summary>
    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Hides the form instead of closing it, so the same instance and its checkbox states stay
        ' alive and come back unchanged the next time the dialog is shown.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each checkbox uses Click rather than CheckedChanged. A CheckBox already has its new Checked
    ''' value when Click is raised, so passing Checked passes the state the user just chose. Setting
    ''' Checked from code raises no Click, so the bulk sync below does not echo back through these
    ''' handlers.
    ''' </summary>
    Private Sub chk_Auto_Click(sender As Object, e As EventArgs) Handles chk_Auto.Click
        Show_Hide_Columns(SfG_Auto, chk_Auto.Checked)
    End Sub

    Private Sub chk_Countdown_Click(sender As Object, e As EventArgs) Handles chk_Countdown.Click
        Show_Hide_Columns(SfG_Countdown, chk_Countdown.Checked)
    End Sub

    ''' <summary>
    ''' The checkbox and column names do not always match. Here chk_Cue drives SfG_Cuebutton, so any
    ''' renaming has to keep each pairing identical in the handler and in both bulk methods.
    ''' </summary>
    Private Sub chk_Cue_Click(sender As Object, e As EventArgs) Handles chk_Cue.Click
        Show_Hide_Columns(SfG_Cuebutton, chk_Cue.Checked)
    End Sub

    ''' <summary>
    ''' The fade-related checkboxes map one-to-one onto their own columns. Toggling chk_Fades does
    ''' not change the FadeIn, FadeOut or curve columns.
    ''' </summary>
    Private Sub chk_FadeIn_Click(sender As Object, e As EventArgs) Handles chk_FadeIn.Click
        Show_Hide_Columns(SfG_FadeIn, chk_FadeIn.Checked)
    End Sub

    Private Sub chk_FadeInCurve_Click(sender As Object, e As EventArgs) Handles chk_FadeInCurve.Click
        Show_Hide_Columns(SfG_FadeInCurve, chk_FadeInCurve.Checked)
    End Sub

    Private Sub chk_FadeOut_Click(sender As Object, e As EventArgs) Handles chk_FadeOut.Click
        Show_Hide_Columns(SfG_FadeOut, chk_FadeOut.Checked)
    End Sub

    Private Sub chk_FadeOutCurve_Click(sender As Object, e As EventArgs) Handles chk_FadeOutCurve.Click
        Show_Hide_Columns(SfG_FadeOutCurve, chk_FadeOutCurve.Checked)
    End Sub

    Private Sub chk_Fades_Click(sender As Object, e As EventArgs) Handles chk_Fades.Click
        Show_Hide_Columns(SfG_Fades, chk_Fades.Checked)
    End Sub

    ''' <summary>
    ''' chk_File maps to the SfG_Filebutton column, not to a column named File.
    ''' </summary>
    Private Sub chk_File_Click(sender As Object, e As EventArgs) Handles chk_File.Click
        Show_Hide_Columns(SfG_Filebutton, chk_File.Checked)
    End Sub

    Private Sub chk_Forward_Click(sender As Object, e As EventArgs) Handles chk_Forward.Click
        Show_Hide_Columns(SfG_Forwardbutton, chk_Forward.Checked)
    End Sub

    ''' <summary>
    ''' chk_GPIO hides or shows only the SfG_GPIO column. GPIOIn and GPIOOut have their own
    ''' checkboxes, as do the Midi and MTC groups below.
    ''' </summary>
    Private Sub chk_GPIO_Click(sender As Object, e As EventArgs) Handles chk_GPIO.Click
        Show_Hide_Columns(SfG_GPIO, chk_GPIO.Checked)
    End Sub

    Private Sub chk_GPIOIn_Click(sender As Object, e As EventArgs) Handles chk_GPIOIn.Click
        Show_Hide_Columns(SfG_GPIOIn, chk_GPIOIn.Checked)
    End Sub

    Private Sub chk_GPIOOut_Click(sender As Object, e As EventArgs) Handles chk_GPIOOut.Click
        Show_Hide_Columns(SfG_GPIOOut, chk_GPIOOut.Checked)
    End Sub

    Private Sub chk_Hold_Click(sender As Object, e As EventArgs) Handles chk_Hold.Click
        Show_Hide_Columns(SfG_Hold, chk_Hold.Checked)
    End Sub

    Private Sub chk_Info_Click(sender As Object, e As EventArgs) Handles chk_Info.Click
        Show_Hide_Columns(SfG_Info, chk_Info.Checked)
    End Sub

    Private Sub chk_Jump_Click(sender As Object, e As EventArgs) Handles chk_Jump.Click
        Show_Hide_Columns(SfG_Jump, chk_Jump.Checked)
    End Sub

    Private Sub chk_Key_Click(sender As Object, e As EventArgs) Handles chk_Key.Click
        Show_Hide_Columns(SfG_Key, chk_Key.Checked)
    End Sub

    Private Sub chk_Length_Click(sender As Object, e As EventArgs) Handles chk_Length.Click
        Show_Hide_Columns(SfG_Length, chk_Length.Checked)
    End Sub

    Private Sub chk_Level_Click(sender As Object, e As EventArgs) Handles chk_Level.Click
        Show_Hide_Columns(SfG_Level, chk_Level.Checked)
    End Sub

    Private Sub chk_Loop_Click(sender As Object, e As EventArgs) Handles chk_Loop.Click
        Show_Hide_Columns(SfG_Loop, chk_Loop.Checked)
    End Sub

    Private Sub chk_Midi_Click(sender As Object, e As EventArgs) Handles chk_Midi.Click
        Show_Hide_Columns(SfG_Midi, chk_Midi.Checked)
    End Sub

    Private Sub chk_MidiIn_Click(sender As Object, e As EventArgs) Handles chk_MidiIn.Click
        Show_Hide_Columns(SfG_MidiIn, chk_MidiIn.Checked)
    End Sub

    Private Sub chk_MidiInChannel_Click(sender As Object, e As EventArgs) Handles chk_MidiInChannel.Click
        Show_Hide_Columns(SfG_MidiInChannel, chk_MidiInChannel.Checked)
    End Sub

    Private Sub chk_MidiOut_Click(sender As Object, e As EventArgs) Handles chk_MidiOut.Click
        Show_Hide_Columns(SfG_MidiOut, chk_MidiOut.Checked)
    End Sub

    Private Sub chk_MidiOutChannel_Click(sender As Object, e As EventArgs) Handles chk_MidiOutChannel.Click
        Show_Hide_Columns(SfG_MidiOutChannel, chk_MidiOutChannel.Checked)
    End Sub

    Private Sub chk_MTC_Click(sender As Object, e As EventArgs) Handles chk_MTC.Click
        Show_Hide_Columns(SfG_MTC, chk_MTC.Checked)
    End Sub

    Private Sub chk_MTCStart_Click(sender As Object, e As EventArgs) Handles chk_MTCStart.Click
        Show_Hide_Columns(SfG_MTCStart, chk_MTCStart.Checked)
    End Sub

    Private Sub chk_MTCStop_Click(sender As Object, e As EventArgs) Handles chk_MTCStop.Click
        Show_Hide_Columns(SfG_MTCStop, chk_MTCStop.Checked)
    End Sub

    Private Sub chk_Next_Click(sender As Object, e As EventArgs) Handles chk_Next.Click
        Show_Hide_Columns(SfG_Nextbutton, chk_Next.Checked)
    End Sub

    ''' <summary>
    ''' The checkbox name carries the word "Channel" but it drives the SfG_Output column.
    ''' </summary>
    Private Sub chk_OutputChannel_Click(sender As Object, e As EventArgs) Handles chk_OutputChannel.Click
        Show_Hide_Columns(SfG_Output, chk_OutputChannel.Checked)
    End Sub

    Private Sub chk_Pan_Click(sender As Object, e As EventArgs) Handles chk_Pan.Click
        Show_Hide_Columns(SfG_Pan, chk_Pan.Checked)
    End Sub

    ''' <summary>
    ''' The two pause pairings are easy to swap by mistake. chk_Pause controls the SfG_Pausebutton
    ''' column, while chk_Paused, two handlers below, controls SfG_Pause.
    ''' </summary>
    Private Sub chk_Pause_Click(sender As Object, e As EventArgs) Handles chk_Pause.Click
        Show_Hide_Columns(SfG_Pausebutton, chk_Pause.Checked)
    End Sub

    ''' <summary>
    ''' chk_Paused goes with SfG_Pause, which is the column that is not the button column.
    ''' </summary>
    Private Sub chk_Paused_Click(sender As Object, e As EventArgs) Handles chk_Paused.Click
        Show_Hide_Columns(SfG_Pause, chk_Paused.Checked)
    End Sub

    Private Sub chk_Play_Click(sender As Object, e As EventArgs) Handles chk_Play.Click
        Show_Hide_Columns(SfG_Playbutton, chk_Play.Checked)
    End Sub

    Private Sub chk_PlayGroup_Click(sender As Object, e As EventArgs) Handles chk_PlayGroup.Click
        Show_Hide_Columns(SfG_PlayGroup, chk_PlayGroup.Checked)
    End Sub

    Private Sub chk_Preview_Click(sender As Object, e As EventArgs) Handles chk_Preview.Click
        Show_Hide_Columns(SfG_Previewbutton, chk_Preview.Checked)
    End Sub

    Private Sub chk_Previous_Click(sender As Object, e As EventArgs) Handles chk_Previous.Click
        Show_Hide_Columns(SfG_Previousbutton, chk_Previous.Checked)
    End Sub

    Private Sub chk_Progress_Click(sender As Object, e As EventArgs) Handles chk_Progress.Click
        Show_Hide_Columns(SfG_Progress, chk_Progress.Checked)
    End Sub

    Private Sub chk_Range_Click(sender As Object, e As EventArgs) Handles chk_Range.Click
        Show_Hide_Columns(SfG_Range, chk_Range.Checked)
    End Sub

    Private Sub chk_RangeEnd_Click(sender As Object, e As EventArgs) Handles chk_RangeEnd.Click
        Show_Hide_Columns(SfG_RangeEnd, chk_RangeEnd.Checked)
    End Sub

    Private Sub chk_RangeStart_Click(sender As Object, e As EventArgs) Handles chk_RangeStart.Click
        Show_Hide_Columns(SfG_RangeStart, chk_RangeStart.Checked)
    End Sub

    Private Sub chk_Restart_Click(sender As Object, e As EventArgs) Handles chk_Restart.Click
        Show_Hide_Columns(SfG_Restart, chk_Restart.Checked)
    End Sub

    Private Sub chk_Rewind_Click(sender As Object, e As EventArgs) Handles chk_Rewind.Click
        Show_Hide_Columns(SfG_Rewindbutton, chk_Rewind.Checked)
    End Sub

    Private Sub chk_Sound_Click(sender As Object, e As EventArgs) Handles chk_Sound.Click
        Show_Hide_Columns(SfG_Sound, chk_Sound.Checked)
    End Sub

    Private Sub chk_Soundlist_Click(sender As Object, e As EventArgs) Handles chk_Soundlist.Click
        Show_Hide_Columns(SfG_Soundlist, chk_Soundlist.Checked)
    End Sub

    Private Sub chk_Status_Click(sender As Object, e As EventArgs) Handles chk_Status.Click
        Show_Hide_Columns(SfG_Status, chk_Status.Checked)
    End Sub

    Private Sub chk_Stop_Click(sender As Object, e As EventArgs) Handles chk_Stop.Click
        Show_Hide_Columns(SfG_Stopbutton, chk_Stop.Checked)
    End Sub

    Private Sub chk_StopGroup_Click(sender As Object, e As EventArgs) Handles chk_StopGroup.Click
        Show_Hide_Columns(SfG_StopGroup, chk_StopGroup.Checked)
    End Sub

    ''' <summary>
    ''' chk_SurroundLS drives the SfG_Surround column.
    ''' </summary>
    Private Sub chk_SurroundLS_Click(sender As Object, e As EventArgs) Handles chk_SurroundLS.Click
        Show_Hide_Columns(SfG_Surround, chk_SurroundLS.Checked)
    End Sub

    Private Sub chk_Time_Click(sender As Object, e As EventArgs) Handles chk_Time.Click
        Show_Hide_Columns(SfG_Time, chk_Time.Checked)
    End Sub

    Private Sub chk_Varispeed_Click(sender As Object, e As EventArgs) Handles chk_Varispeed.Click
        Show_Hide_Columns(SfG_Varispeed, chk_Varispeed.Checked)
    End Sub

    ''' <summary>
    ''' This is the last of the 52 per-checkbox handlers. Each handler passes exactly one column
    ''' index with its own checkbox's state.
    ''' </summary>
    Private Sub chk_Volume_Click(sender As Object, e As EventArgs) Handles chk_Volume.Click
        Show_Hide_Columns(SfG_Volume, chk_Volume.Checked)
    End Sub

    ''' <summary>
    ''' The state parameter means "visible", so True shows the column and False hides it. The column
    ''' index is passed straight to the grid, so it must be one of the SfG_ indices the grid
    ''' actually has.
    ''' </summary>
    Public Sub Show_Hide_Columns(column As Integer, state As Boolean)
        ' Hidden is the opposite of the checkbox. For example, a checked box (True) writes Hidden
        ' = False and the column is shown.
        MainForm.SfGrid.Cols.Hidden(column) = Not state
        ' Reapplies the fixed-column setting with SfGrid_FixedColumns after every single toggle.
        ' The bulk method Show_Hide_Columns_Based_On_Checkboxes does not make this call.
        Set_Fixed_Colums(SfGrid_FixedColumns)
    End Sub

    ''' <summary>
    ''' Copies the grid into the dialog, so it should run before the dialog is shown if the grid's
    ''' columns may have changed elsewhere. Assigning Checked here raises no Click event, so no
    ''' handler writes back to the grid while this runs.
    ''' </summary>
    Public Sub Set_Checkboxes_Based_On_Column_Status()
        ' With On Error Resume Next, a line that fails, such as an index the grid does not have,
        ' is skipped and the rest still run. That checkbox then keeps whatever value it had
        ' before.
        On Error Resume Next

        ' Each line inverts Hidden into Checked. A hidden column leaves its box unchecked, and a
        ' visible one leaves it checked.
        chk_Key.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Key)
        chk_Status.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Status)
        chk_Info.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Info)
        chk_Progress.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Progress)
        chk_Level.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Level)
        chk_Play.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Playbutton)
        chk_Pause.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Pausebutton)
        chk_Stop.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Stopbutton)
        chk_Rewind.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Rewindbutton)
        chk_Forward.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Forwardbutton)
        chk_Previous.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Previousbutton)
        chk_Next.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Nextbutton)
        chk_Preview.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Previewbutton)
        chk_Cue.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Cuebutton)
        chk_Sound.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Sound)
        chk_Soundlist.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Soundlist)
        chk_File.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Filebutton)
        chk_Time.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Time)
        chk_Countdown.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Countdown)
        chk_Length.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Length)
        chk_Restart.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Restart)
        chk_Loop.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Loop)
        ' Same pause pairing as the handlers: chk_Paused reads SfG_Pause, while chk_Pause above
        ' reads SfG_Pausebutton.
        chk_Paused.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Pause)
        chk_Hold.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Hold)
        chk_Jump.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Jump)
        chk_Auto.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Auto)
        chk_RangeStart.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_RangeStart)
        chk_RangeEnd.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_RangeEnd)
        chk_Range.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Range)
        chk_FadeIn.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_FadeIn)
        chk_FadeOut.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_FadeOut)
        chk_FadeInCurve.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_FadeInCurve)
        chk_FadeOutCurve.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_FadeOutCurve)
        chk_Fades.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Fades)
        ' chk_OutputChannel reads SfG_Output and chk_SurroundLS reads SfG_Surround, matching their
        ' Click handlers.
        chk_OutputChannel.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Output)
        chk_SurroundLS.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Surround)
        chk_Volume.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Volume)
        chk_Pan.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Pan)
        chk_Varispeed.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Varispeed)
        chk_PlayGroup.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_PlayGroup)
        chk_StopGroup.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_StopGroup)
        chk_MidiIn.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MidiIn)
        chk_MidiInChannel.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MidiInChannel)
        chk_MidiOut.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MidiOut)
        chk_MidiOutChannel.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MidiOutChannel)
        chk_Midi.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_Midi)
        chk_GPIOIn.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_GPIOIn)
        chk_GPIOOut.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_GPIOOut)
        chk_GPIO.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_GPIO)
        chk_MTCStart.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MTCStart)
        chk_MTCStop.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MTCStop)
        ' The list ends with the MTC group. It covers the same 52 checkbox-to-column pairs as the
        ' handlers, and a new column needs a line here, a line in the reverse method and its own
        ' handler.
        chk_MTC.Checked = Not MainForm.SfGrid.Cols.Hidden(SfG_MTC)

    End Sub

    ''' <summary>
    ''' Works the other way from Set_Checkboxes_Based_On_Column_Status, pushing every checkbox state
    ''' into the grid at once. It does not reapply the fixed-column setting the way
    ''' Show_Hide_Columns does, so any caller that needs that setting refreshed must call
    ''' Set_Fixed_Colums itself.
    ''' </summary>
    Public Sub Show_Hide_Columns_Based_On_Checkboxes()
        ' A column write that fails is skipped and the remaining columns are still updated. The
        ' grid can therefore end up partly applied without any error being raised.
        On Error Resume Next

        ' Hidden is set to the opposite of each box. For example, an unchecked chk_Key (False)
        ' writes Hidden = True and hides SfG_Key.
        MainForm.SfGrid.Cols.Hidden(SfG_Key) = Not chk_Key.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Status) = Not chk_Status.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Info) = Not chk_Info.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Progress) = Not chk_Progress.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Level) = Not chk_Level.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Playbutton) = Not chk_Play.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Pausebutton) = Not chk_Pause.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Stopbutton) = Not chk_Stop.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Rewindbutton) = Not chk_Rewind.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Forwardbutton) = Not chk_Forward.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Previousbutton) = Not chk_Previous.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Nextbutton) = Not chk_Next.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Previewbutton) = Not chk_Preview.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Cuebutton) = Not chk_Cue.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Sound) = Not chk_Sound.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Soundlist) = Not chk_Soundlist.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Filebutton) = Not chk_File.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Time) = Not chk_Time.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Countdown) = Not chk_Countdown.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Length) = Not chk_Length.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Restart) = Not chk_Restart.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Loop) = Not chk_Loop.Checked
        ' chk_Paused writes SfG_Pause here, while chk_Pause wrote SfG_Pausebutton a few lines
        ' above.
        MainForm.SfGrid.Cols.Hidden(SfG_Pause) = Not chk_Paused.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Hold) = Not chk_Hold.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Jump) = Not chk_Jump.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Auto) = Not chk_Auto.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_RangeStart) = Not chk_RangeStart.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_RangeEnd) = Not chk_RangeEnd.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Range) = Not chk_Range.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_FadeIn) = Not chk_FadeIn.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_FadeOut) = Not chk_FadeOut.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_FadeInCurve) = Not chk_FadeInCurve.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_FadeOutCurve) = Not chk_FadeOutCurve.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Fades) = Not chk_Fades.Checked
        ' Uses the same name mismatches as the handlers: chk_OutputChannel writes SfG_Output, and
        ' on the next line chk_SurroundLS writes SfG_Surround.
        MainForm.SfGrid.Cols.Hidden(SfG_Output) = Not chk_OutputChannel.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Surround) = Not chk_SurroundLS.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Volume) = Not chk_Volume.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Pan) = Not chk_Pan.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Varispeed) = Not chk_Varispeed.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_PlayGroup) = Not chk_PlayGroup.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_StopGroup) = Not chk_StopGroup.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MidiIn) = Not chk_MidiIn.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MidiInChannel) = Not chk_MidiInChannel.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MidiOut) = Not chk_MidiOut.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MidiOutChannel) = Not chk_MidiOutChannel.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_Midi) = Not chk_Midi.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_GPIOIn) = Not chk_GPIOIn.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_GPIOOut) = Not chk_GPIOOut.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_GPIO) = Not chk_GPIO.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MTCStart) = Not chk_MTCStart.Checked
        MainForm.SfGrid.Cols.Hidden(SfG_MTCStop) = Not chk_MTCStop.Checked
        ' Each line is independent of the others, so the order of assignments only affects the
        ' sequence of grid updates, not the final visibility.
        MainForm.SfGrid.Cols.Hidden(SfG_MTC) = Not chk_MTC.Checked

    End Sub
End Class
