' Keeps one touchscreen form's 32 per-channel control sets in step with whatever channel number a
' caller passes. Each channel has a play button and time, restart, loop, pause, hold and jump
' labels, all numbered 1 to 32. Every setter turns the channel number into the matching control
' through a Select Case and writes one property: text, back colour, fore colour or font.
' ReturnButtonNumber goes the other way, from a play button's name to the number the setters
' expect. The methods share no state beyond the form's controls and the Preferences option read
' when labelling buttons, so they can be called in any order once the controls exist.
Partial Public Class Touchscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a play button's control name into its channel number by exact string match, so a
    ''' caller that only has a button's Name can reach the per-channel setters. For example
    ''' "btnPlay17" gives 17. The function name is never assigned for a name outside "btnPlay1" to
    ''' "btnPlay32", so the Short result keeps its default of 0. Because no channel is numbered 0,
    ''' callers can treat 0 as "not a play button".
    ''' </summary>
    Public Function ReturnButtonNumber(ByVal button_name As String) As Short
        ' Matching uses the whole string, so "btnPlay1" cannot match the start of "btnPlay10";
        ' each name maps to exactly one case.
        Select Case button_name
            Case "btnPlay1"
                ReturnButtonNumber = 1
            Case "btnPlay2"
                ReturnButtonNumber = 2
            Case "btnPlay3"
                ReturnButtonNumber = 3
            Case "btnPlay4"
                ReturnButtonNumber = 4
            Case "btnPlay5"
                ReturnButtonNumber = 5
            Case "btnPlay6"
                ReturnButtonNumber = 6
            Case "btnPlay7"
                ReturnButtonNumber = 7
            Case "btnPlay8"
                ReturnButtonNumber = 8
            Case "btnPlay9"
                ReturnButtonNumber = 9
            Case "btnPlay10"
                ReturnButtonNumber = 10
            Case "btnPlay11"
                ReturnButtonNumber = 11
            Case "btnPlay12"
                ReturnButtonNumber = 12
            Case "btnPlay13"
                ReturnButtonNumber = 13
            Case "btnPlay14"
                ReturnButtonNumber = 14
            Case "btnPlay15"
                ReturnButtonNumber = 15
            Case "btnPlay16"
                ReturnButtonNumber = 16
            Case "btnPlay17"
                ReturnButtonNumber = 17
            Case "btnPlay18"
                ReturnButtonNumber = 18
            Case "btnPlay19"
                ReturnButtonNumber = 19
            Case "btnPlay20"
                ReturnButtonNumber = 20
            Case "btnPlay21"
                ReturnButtonNumber = 21
            Case "btnPlay22"
                ReturnButtonNumber = 22
            Case "btnPlay23"
                ReturnButtonNumber = 23
            Case "btnPlay24"
                ReturnButtonNumber = 24
            Case "btnPlay25"
                ReturnButtonNumber = 25
            Case "btnPlay26"
                ReturnButtonNumber = 26
            Case "btnPlay27"
                ReturnButtonNumber = 27
            Case "btnPlay28"
                ReturnButtonNumber = 28
            Case "btnPlay29"
                ReturnButtonNumber = 29
            Case "btnPlay30"
                ReturnButtonNumber = 30
            Case "btnPlay31"
                ReturnButtonNumber = 31
            Case "btnPlay32"
                ' The list stops at 32, the same upper limit the setters below check, so the
                ' number returned here is always one they accept.
                ReturnButtonNumber = 32

        End Select
    End Function

    ''' <summary>
    ''' Writes a channel's elapsed and remaining time as one string into that channel's time label.
    ''' Both times arrive already formatted; this method only joins them and does not parse them. It
    ''' touches WinForms controls, so like any control update it must run on the thread that owns
    ''' the form.
    ''' </summary>
    Public Sub UpdateTimeAndCountdown(ByVal channel As Short, ByVal playbacktime As String, ByVal countdowntime As String)
        ' Numbers above 32 leave here before any work. Zero and negative Short values get past
        ' this test but match no Case below, so they also change nothing.
        If channel > 32 Then Exit Sub
        ' Joins the two times with " / ". For example, playbacktime "0:12" and countdowntime
        ' "1:48" give "0:12 / 1:48". An empty argument simply leaves that side of the separator
        ' blank.
        Dim text As String = playbacktime & " / " & countdowntime
        ' Each Case writes to exactly one label, so an update for one channel never disturbs the
        ' other 31 displays.
        Select Case channel
            Case 1
                lblTime1.Text = text
            Case 2
                lblTime2.Text = text
            Case 3
                lblTime3.Text = text
            Case 4
                lblTime4.Text = text
            Case 5
                lblTime5.Text = text
            Case 6
                lblTime6.Text = text
            Case 7
                lblTime7.Text = text
            Case 8
                lblTime8.Text = text
            Case 9
                lblTime9.Text = text
            Case 10
                lblTime10.Text = text
            Case 11
                lblTime11.Text = text
            Case 12
                lblTime12.Text = text
            Case 13
                lblTime13.Text = text
            Case 14
                lblTime14.Text = text
            Case 15
                lblTime15.Text = text
            Case 16
                lblTime16.Text = text
            Case 17
                lblTime17.Text = text
            Case 18
                lblTime18.Text = text
            Case 19
                lblTime19.Text = text
            Case 20
                lblTime20.Text = text
            Case 21
                lblTime21.Text = text
            Case 22
                lblTime22.Text = text
            Case 23
                lblTime23.Text = text
            Case 24
                lblTime24.Text = text
            Case 25
                lblTime25.Text = text
            Case 26
                lblTime26.Text = text
            Case 27
                lblTime27.Text = text
            Case 28
                lblTime28.Text = text
            Case 29
                lblTime29.Text = text
            Case 30
                lblTime30.Text = text
            Case 31
                lblTime31.Text = text
            Case 32
                ' Channel 32 is the last time label; any higher number has already been turned
                ' away by the guard above.
                lblTime32.Text = text

        End Select
    End Sub

    ''' <summary>
    ''' Sets the background colour of one channel's play button. The caller chooses the colour, so
    ''' any colour scheme (for example one for playing and one for idle) is decided outside this
    ''' method. The method only routes the colour to the right button.
    ''' </summary>
    Public Sub SetPlayButtonColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' Out-of-range channels are ignored rather than raising an error. A bad channel number
        ' therefore fails silently, and the button the caller meant to colour is left unchanged.
        If channel > 32 Then Exit Sub
        ' Only BackColor changes here. The button's text colour is set separately by
        ' SetPlayButtonFont, so changing a channel's state colour leaves its text style as it was.
        Select Case channel
            Case 1
                btnPlay1.BackColor = color
            Case 2
                btnPlay2.BackColor = color
            Case 3
                btnPlay3.BackColor = color
            Case 4
                btnPlay4.BackColor = color
            Case 5
                btnPlay5.BackColor = color
            Case 6
                btnPlay6.BackColor = color
            Case 7
                btnPlay7.BackColor = color
            Case 8
                btnPlay8.BackColor = color
            Case 9
                btnPlay9.BackColor = color
            Case 10
                btnPlay10.BackColor = color
            Case 11
                btnPlay11.BackColor = color
            Case 12
                btnPlay12.BackColor = color
            Case 13
                btnPlay13.BackColor = color
            Case 14
                btnPlay14.BackColor = color
            Case 15
                btnPlay15.BackColor = color
            Case 16
                btnPlay16.BackColor = color
            Case 17
                btnPlay17.BackColor = color
            Case 18
                btnPlay18.BackColor = color
            Case 19
                btnPlay19.BackColor = color
            Case 20
                btnPlay20.BackColor = color
            Case 21
                btnPlay21.BackColor = color
            Case 22
                btnPlay22.BackColor = color
            Case 23
                btnPlay23.BackColor = color
            Case 24
                btnPlay24.BackColor = color
            Case 25
                btnPlay25.BackColor = color
            Case 26
                btnPlay26.BackColor = color
            Case 27
                btnPlay27.BackColor = color
            Case 28
                btnPlay28.BackColor = color
            Case 29
                btnPlay29.BackColor = color
            Case 30
                btnPlay30.BackColor = color
            Case 31
                btnPlay31.BackColor = color
            Case 32
                btnPlay32.BackColor = color

        End Select
    End Sub

    ''' <summary>
    ''' Gives all 32 play buttons the same font and text colour in one call. Unlike the other
    ''' setters, it takes no channel number.
    ''' </summary>
    Public Sub SetPlayButtonFont(ByVal tsFont As System.Drawing.Font, ByVal tsFontColor As System.Drawing.Color)
        ' i is declared Short to match the channel type the other methods use.
        Dim i As Short
        ' The loop visits 1 to 32 once each, and the Select inside picks the button for that pass.
        ' Together they reach every button exactly once.
        For i = 1 To 32
            ' Each pass matches only its own Case. The result is the same as 32 straight
            ' assignments, done in channel order.
            Select Case i
                Case 1
                    ' The same tsFont object is handed to every button, so all buttons refer to
                    ' one Font instance. Whatever the caller later does with that instance
                    ' concerns all 32 buttons.
                    btnPlay1.Font = tsFont
                    ' ForeColor here is the button text colour. The background colour stays under
                    ' SetPlayButtonColors' control.
                    btnPlay1.ForeColor = tsFontColor
                Case 2
                    btnPlay2.Font = tsFont
                    btnPlay2.ForeColor = tsFontColor
                Case 3
                    btnPlay3.Font = tsFont
                    btnPlay3.ForeColor = tsFontColor
                Case 4
                    btnPlay4.Font = tsFont
                    btnPlay4.ForeColor = tsFontColor
                Case 5
                    btnPlay5.Font = tsFont
                    btnPlay5.ForeColor = tsFontColor
                Case 6
                    btnPlay6.Font = tsFont
                    btnPlay6.ForeColor = tsFontColor
                Case 7
                    btnPlay7.Font = tsFont
                    btnPlay7.ForeColor = tsFontColor
                Case 8
                    btnPlay8.Font = tsFont
                    btnPlay8.ForeColor = tsFontColor
                Case 9
                    btnPlay9.Font = tsFont
                    btnPlay9.ForeColor = tsFontColor
                Case 10
                    btnPlay10.Font = tsFont
                    btnPlay10.ForeColor = tsFontColor
                Case 11
                    btnPlay11.Font = tsFont
                    btnPlay11.ForeColor = tsFontColor
                Case 12
                    btnPlay12.Font = tsFont
                    btnPlay12.ForeColor = tsFontColor
                Case 13
                    btnPlay13.Font = tsFont
                    btnPlay13.ForeColor = tsFontColor
                Case 14
                    btnPlay14.Font = tsFont
                    btnPlay14.ForeColor = tsFontColor
                Case 15
                    btnPlay15.Font = tsFont
                    btnPlay15.ForeColor = tsFontColor
                Case 16
                    btnPlay16.Font = tsFont
                    btnPlay16.ForeColor = tsFontColor
                Case 17
                    btnPlay17.Font = tsFont
                    btnPlay17.ForeColor = tsFontColor
                Case 18
                    btnPlay18.Font = tsFont
                    btnPlay18.ForeColor = tsFontColor
                Case 19
                    btnPlay19.Font = tsFont
                    btnPlay19.ForeColor = tsFontColor
                Case 20
                    btnPlay20.Font = tsFont
                    btnPlay20.ForeColor = tsFontColor
                Case 21
                    btnPlay21.Font = tsFont
                    btnPlay21.ForeColor = tsFontColor
                Case 22
                    btnPlay22.Font = tsFont
                    btnPlay22.ForeColor = tsFontColor
                Case 23
                    btnPlay23.Font = tsFont
                    btnPlay23.ForeColor = tsFontColor
                Case 24
                    btnPlay24.Font = tsFont
                    btnPlay24.ForeColor = tsFontColor
                Case 25
                    btnPlay25.Font = tsFont
                    btnPlay25.ForeColor = tsFontColor
                Case 26
                    btnPlay26.Font = tsFont
                    btnPlay26.ForeColor = tsFontColor
                Case 27
                    btnPlay27.Font = tsFont
                    btnPlay27.ForeColor = tsFontColor
                Case 28
                    btnPlay28.Font = tsFont
                    btnPlay28.ForeColor = tsFontColor
                Case 29
                    btnPlay29.Font = tsFont
                    btnPlay29.ForeColor = tsFontColor
                Case 30
                    btnPlay30.Font = tsFont
                    btnPlay30.ForeColor = tsFontColor
                Case 31
                    btnPlay31.Font = tsFont
                    btnPlay31.ForeColor = tsFontColor
                Case 32
                    btnPlay32.Font = tsFont
                    ' Button 32 is the last in the loop's range.
                    btnPlay32.ForeColor = tsFontColor
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Builds the caption for one channel's play button from the channel number and an optional
    ''' sound name, then writes it to that button. The caption depends on the Preferences form's
    ''' touchscreen option, so the same call can produce different text depending on which radio
    ''' button is checked.
    ''' </summary>
    Public Sub SetPlayButtonSoundname(ByVal channel As Short, ByVal soundname As String)
        ' Holds the caption being built. Every branch below assigns it before it is used.
        Dim srcFileBaseName As String

        ' In Visual Basic, comparing a string with "" is also true when the string is Nothing. A
        ' channel with no sound name, or a null one, therefore gets the number-only caption.
        If soundname = "" Then
            ' With no sound name, the button shows just its channel number. Channel 7, for
            ' example, shows "7".
            srcFileBaseName = CStr(channel)
        Else
            ' Reading My.Forms.Preferences uses the project's default Preferences instance,
            ' creating it if needed. The caption therefore follows that form's current radio
            ' button state, not a copy stored here.
            If My.Forms.Preferences.rbtnTouchscreenNumbersAndNames.Checked Then
                ' The leading "" makes the & operator treat the Short channel as text. Channel 7
                ' with sound name "Overture" becomes "7. Overture".
                srcFileBaseName = "" & channel & ". " & soundname
            Else
                ' With the names-only option, the number is dropped. Channel 7 with "Overture"
                ' shows just "Overture", so two channels with the same sound name look identical
                ' on screen.
                srcFileBaseName = soundname
            End If
        End If

        ' The caption is worked out before this range check. For channels above 32 it is built,
        ' including the Preferences read, and then thrown away.
        If channel > 32 Then Exit Sub
        ' Zero and negative channels reach this Select and match no Case, so no button text
        ' changes for them.
        Select Case channel
            Case 1
                btnPlay1.Text = srcFileBaseName
            Case 2
                btnPlay2.Text = srcFileBaseName
            Case 3
                btnPlay3.Text = srcFileBaseName
            Case 4
                btnPlay4.Text = srcFileBaseName
            Case 5
                btnPlay5.Text = srcFileBaseName
            Case 6
                btnPlay6.Text = srcFileBaseName
            Case 7
                btnPlay7.Text = srcFileBaseName
            Case 8
                btnPlay8.Text = srcFileBaseName
            Case 9
                btnPlay9.Text = srcFileBaseName
            Case 10
                btnPlay10.Text = srcFileBaseName
            Case 11
                btnPlay11.Text = srcFileBaseName
            Case 12
                btnPlay12.Text = srcFileBaseName
            Case 13
                btnPlay13.Text = srcFileBaseName
            Case 14
                btnPlay14.Text = srcFileBaseName
            Case 15
                btnPlay15.Text = srcFileBaseName
            Case 16
                btnPlay16.Text = srcFileBaseName
            Case 17
                btnPlay17.Text = srcFileBaseName
            Case 18
                btnPlay18.Text = srcFileBaseName
            Case 19
                btnPlay19.Text = srcFileBaseName
            Case 20
                btnPlay20.Text = srcFileBaseName
            Case 21
                btnPlay21.Text = srcFileBaseName
            Case 22
                btnPlay22.Text = srcFileBaseName
            Case 23
                btnPlay23.Text = srcFileBaseName
            Case 24
                btnPlay24.Text = srcFileBaseName
            Case 25
                btnPlay25.Text = srcFileBaseName
            Case 26
                btnPlay26.Text = srcFileBaseName
            Case 27
                btnPlay27.Text = srcFileBaseName
            Case 28
                btnPlay28.Text = srcFileBaseName
            Case 29
                btnPlay29.Text = srcFileBaseName
            Case 30
                btnPlay30.Text = srcFileBaseName
            Case 31
                btnPlay31.Text = srcFileBaseName
            Case 32
                btnPlay32.Text = srcFileBaseName

        End Select
    End Sub

    ''' <summary>
    ''' Sets the text colour of one channel's restart label. The background and the label's text are
    ''' left as they are, so only the colour shows whether restart applies to that channel.
    ''' </summary>
    Public Sub SetRestartColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' Uses the same range rule as the other per-channel setters: above 32 exits early, and 0
        ' or below finds no matching Case.
        If channel > 32 Then Exit Sub
        Select Case channel
            Case 1
                lblRestart1.ForeColor = color
            Case 2
                lblRestart2.ForeColor = color
            Case 3
                lblRestart3.ForeColor = color
            Case 4
                lblRestart4.ForeColor = color
            Case 5
                lblRestart5.ForeColor = color
            Case 6
                lblRestart6.ForeColor = color
            Case 7
                lblRestart7.ForeColor = color
            Case 8
                lblRestart8.ForeColor = color
            Case 9
                lblRestart9.ForeColor = color
            Case 10
                lblRestart10.ForeColor = color
            Case 11
                lblRestart11.ForeColor = color
            Case 12
                lblRestart12.ForeColor = color
            Case 13
                lblRestart13.ForeColor = color
            Case 14
                lblRestart14.ForeColor = color
            Case 15
                lblRestart15.ForeColor = color
            Case 16
                lblRestart16.ForeColor = color
            Case 17
                lblRestart17.ForeColor = color
            Case 18
                lblRestart18.ForeColor = color
            Case 19
                lblRestart19.ForeColor = color
            Case 20
                lblRestart20.ForeColor = color
            Case 21
                lblRestart21.ForeColor = color
            Case 22
                lblRestart22.ForeColor = color
            Case 23
                lblRestart23.ForeColor = color
            Case 24
                lblRestart24.ForeColor = color
            Case 25
                lblRestart25.ForeColor = color
            Case 26
                lblRestart26.ForeColor = color
            Case 27
                lblRestart27.ForeColor = color
            Case 28
                lblRestart28.ForeColor = color
            Case 29
                lblRestart29.ForeColor = color
            Case 30
                lblRestart30.ForeColor = color
            Case 31
                lblRestart31.ForeColor = color
            Case 32
                lblRestart32.ForeColor = color

        End Select
    End Sub

    ''' <summary>
    ''' Colours one channel's loop label. The mapping from channel to control follows exactly the
    ''' same pattern as the restart, pause, hold and jump setters, so adding a channel means adding
    ''' a Case to each of them and raising the limit of 32.
    ''' </summary>
    Public Sub SetLoopColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' A channel above 32 leaves without touching any label. A caller cannot tell from here
        ' whether the colour was applied.
        If channel > 32 Then Exit Sub
        Select Case channel
            Case 1
                lblLoop1.ForeColor = color
            Case 2
                lblLoop2.ForeColor = color
            Case 3
                lblLoop3.ForeColor = color
            Case 4
                lblLoop4.ForeColor = color
            Case 5
                lblLoop5.ForeColor = color
            Case 6
                lblLoop6.ForeColor = color
            Case 7
                lblLoop7.ForeColor = color
            Case 8
                lblLoop8.ForeColor = color
            Case 9
                lblLoop9.ForeColor = color
            Case 10
                lblLoop10.ForeColor = color
            Case 11
                lblLoop11.ForeColor = color
            Case 12
                lblLoop12.ForeColor = color
            Case 13
                lblLoop13.ForeColor = color
            Case 14
                lblLoop14.ForeColor = color
            Case 15
                lblLoop15.ForeColor = color
            Case 16
                lblLoop16.ForeColor = color
            Case 17
                lblLoop17.ForeColor = color
            Case 18
                lblLoop18.ForeColor = color
            Case 19
                lblLoop19.ForeColor = color
            Case 20
                lblLoop20.ForeColor = color
            Case 21
                lblLoop21.ForeColor = color
            Case 22
                lblLoop22.ForeColor = color
            Case 23
                lblLoop23.ForeColor = color
            Case 24
                lblLoop24.ForeColor = color
            Case 25
                lblLoop25.ForeColor = color
            Case 26
                lblLoop26.ForeColor = color
            Case 27
                lblLoop27.ForeColor = color
            Case 28
                lblLoop28.ForeColor = color
            Case 29
                lblLoop29.ForeColor = color
            Case 30
                lblLoop30.ForeColor = color
            Case 31
                lblLoop31.ForeColor = color
            Case 32
                lblLoop32.ForeColor = color

        End Select
    End Sub

    ''' <summary>
    ''' Sets the fore colour of one channel's pause label. Each call changes only one channel's
    ''' label.
    ''' </summary>
    Public Sub SetPauseColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' Same early exit for channels above 32. Values of 0 or below fall through the Select and
        ' do nothing.
        If channel > 32 Then Exit Sub
        Select Case channel
            Case 1
                lblPause1.ForeColor = color
            Case 2
                lblPause2.ForeColor = color
            Case 3
                lblPause3.ForeColor = color
            Case 4
                lblPause4.ForeColor = color
            Case 5
                lblPause5.ForeColor = color
            Case 6
                lblPause6.ForeColor = color
            Case 7
                lblPause7.ForeColor = color
            Case 8
                lblPause8.ForeColor = color
            Case 9
                lblPause9.ForeColor = color
            Case 10
                lblPause10.ForeColor = color
            Case 11
                lblPause11.ForeColor = color
            Case 12
                lblPause12.ForeColor = color
            Case 13
                lblPause13.ForeColor = color
            Case 14
                lblPause14.ForeColor = color
            Case 15
                lblPause15.ForeColor = color
            Case 16
                lblPause16.ForeColor = color
            Case 17
                lblPause17.ForeColor = color
            Case 18
                lblPause18.ForeColor = color
            Case 19
                lblPause19.ForeColor = color
            Case 20
                lblPause20.ForeColor = color
            Case 21
                lblPause21.ForeColor = color
            Case 22
                lblPause22.ForeColor = color
            Case 23
                lblPause23.ForeColor = color
            Case 24
                lblPause24.ForeColor = color
            Case 25
                lblPause25.ForeColor = color
            Case 26
                lblPause26.ForeColor = color
            Case 27
                lblPause27.ForeColor = color
            Case 28
                lblPause28.ForeColor = color
            Case 29
                lblPause29.ForeColor = color
            Case 30
                lblPause30.ForeColor = color
            Case 31
                lblPause31.ForeColor = color
            Case 32
                lblPause32.ForeColor = color

        End Select
    End Sub

    ''' <summary>
    ''' Sets the fore colour of one channel's hold label. As with the other indicators, only
    ''' ForeColor is written, so the label's text stays the same and the colour alone carries the
    ''' state.
    ''' </summary>
    Public Sub SetHoldColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' Out-of-range channels change nothing and raise no error.
        If channel > 32 Then Exit Sub
        Select Case channel
            Case 1
                lblHold1.ForeColor = color
            Case 2
                lblHold2.ForeColor = color
            Case 3
                lblHold3.ForeColor = color
            Case 4
                lblHold4.ForeColor = color
            Case 5
                lblHold5.ForeColor = color
            Case 6
                lblHold6.ForeColor = color
            Case 7
                lblHold7.ForeColor = color
            Case 8
                lblHold8.ForeColor = color
            Case 9
                lblHold9.ForeColor = color
            Case 10
                lblHold10.ForeColor = color
            Case 11
                lblHold11.ForeColor = color
            Case 12
                lblHold12.ForeColor = color
            Case 13
                lblHold13.ForeColor = color
            Case 14
                lblHold14.ForeColor = color
            Case 15
                lblHold15.ForeColor = color
            Case 16
                lblHold16.ForeColor = color
            Case 17
                lblHold17.ForeColor = color
            Case 18
                lblHold18.ForeColor = color
            Case 19
                lblHold19.ForeColor = color
            Case 20
                lblHold20.ForeColor = color
            Case 21
                lblHold21.ForeColor = color
            Case 22
                lblHold22.ForeColor = color
            Case 23
                lblHold23.ForeColor = color
            Case 24
                lblHold24.ForeColor = color
            Case 25
                lblHold25.ForeColor = color
            Case 26
                lblHold26.ForeColor = color
            Case 27
                lblHold27.ForeColor = color
            Case 28
                lblHold28.ForeColor = color
            Case 29
                lblHold29.ForeColor = color
            Case 30
                lblHold30.ForeColor = color
            Case 31
                lblHold31.ForeColor = color
            Case 32
                lblHold32.ForeColor = color

        End Select
    End Sub

    ''' <summary>
    ''' Sets the fore colour of one channel's jump label, the last of the per-channel indicator
    ''' setters.
    ''' </summary>
    Public Sub SetJumpColors(ByVal channel As Short, ByVal color As System.Drawing.Color)
        ' Uses the same limit of 32 as every other setter in the class, so a channel number valid
        ' for one method is valid for all of them.
        If channel > 32 Then Exit Sub
        Select Case channel
            Case 1
                lblJump1.ForeColor = color
            Case 2
                lblJump2.ForeColor = color
            Case 3
                lblJump3.ForeColor = color
            Case 4
                lblJump4.ForeColor = color
            Case 5
                lblJump5.ForeColor = color
            Case 6
                lblJump6.ForeColor = color
            Case 7
                lblJump7.ForeColor = color
            Case 8
                lblJump8.ForeColor = color
            Case 9
                lblJump9.ForeColor = color
            Case 10
                lblJump10.ForeColor = color
            Case 11
                lblJump11.ForeColor = color
            Case 12
                lblJump12.ForeColor = color
            Case 13
                lblJump13.ForeColor = color
            Case 14
                lblJump14.ForeColor = color
            Case 15
                lblJump15.ForeColor = color
            Case 16
                lblJump16.ForeColor = color
            Case 17
                lblJump17.ForeColor = color
            Case 18
                lblJump18.ForeColor = color
            Case 19
                lblJump19.ForeColor = color
            Case 20
                lblJump20.ForeColor = color
            Case 21
                lblJump21.ForeColor = color
            Case 22
                lblJump22.ForeColor = color
            Case 23
                lblJump23.ForeColor = color
            Case 24
                lblJump24.ForeColor = color
            Case 25
                lblJump25.ForeColor = color
            Case 26
                lblJump26.ForeColor = color
            Case 27
                lblJump27.ForeColor = color
            Case 28
                lblJump28.ForeColor = color
            Case 29
                lblJump29.ForeColor = color
            Case 30
                lblJump30.ForeColor = color
            Case 31
                lblJump31.ForeColor = color
            Case 32
                lblJump32.ForeColor = color

        End Select
    End Sub

End Class
