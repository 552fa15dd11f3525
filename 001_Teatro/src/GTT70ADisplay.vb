''' <summary>
''' Drives a serial touchscreen remote. It builds each screen by writing command sequences (a 0xFE
''' prefix, a command byte, then parameters) to the main form's serial port, and it turns reported
''' touch coordinates back into button actions. Incoming coordinates go to Touch_Coordinate_Regions,
''' which picks a button number from the shared screen state (GTT70ActiveScreen,
''' GTT70ActiveEditPage) and passes it to Mainscreen_Functions or one of the two channel-screen
''' handlers. Those handlers change that state, call into the audio, preset and preset-buffer code,
''' and redraw through Draw_Active_Screen and the Draw_* dispatchers. Screens are made of numbered
''' labels, bar graphs and bitmaps that are defined once per layout and then refreshed by index, so
''' the numbering used at creation must match the numbering used on update. Init_Display loads the
''' font and bitmap slots that the drawing code refers to by number, so it has to run before any
''' screen is drawn.
''' </summary>
Module GTT70ADisplay

    'display data
    Private fontpath As String = "fonts\"
    ''' <summary>
    ''' Device-side folder placed in front of bitmap names in LoadBitmap, so "btn130black.bmp" is
    ''' requested as "graphics\btn130black.bmp". fontpath above does the same for LoadFont.
    ''' </summary>
    Private graphicspath As String = "graphics\"
    ''' <summary>
    ''' Host-side copy of the font last selected on the device, which SetCurrentFont uses to skip
    ''' repeated commands. 255 stands for unknown: no slot loaded here uses it, so the first
    ''' selection after Init_Display resets it is sent.
    ''' </summary>
    Private current_font As Byte = 255
    ''' <summary>
    ''' Same cache for SetFontSize. Resetting it to 255 makes the next size command go out.
    ''' </summary>
    Private current_font_size As Byte = 255
    ''' <summary>
    ''' Cached text colour for SetTextColor. It starts at 1,1,1, a colour no drawing call here
    ''' passes, so the first SetTextColor sends its command.
    ''' </summary>
    Private current_text_color_R As Byte = 1
    Private current_text_color_G As Byte = 1
    Private current_text_color_B As Byte = 1
    ''' <summary>
    ''' One-shot flag. When True, the next SetTextColor sends its command even if the cached colour
    ''' matches, then clears the flag.
    ''' </summary>
    Private force_text_color As Boolean = False
    ''' <summary>
    ''' One-shot counterpart for SetFontSize. The next call consumes it and clears it.
    ''' </summary>
    Private force_font_size As Boolean = False
    ''' <summary>
    ''' While True, Draw_Progressbar, Draw_Channel_Time and Draw_Channel_Number return at once.
    ''' Playback updates are therefore dropped while a layout is being rebuilt or a message box is
    ''' on screen. The layout redraws and Show_Message set it; their own ends or Clear_Message clear
    ''' it.
    ''' </summary>
    Private no_screen_updates As Boolean = False

    'firmware data
    Public Current_TR3_Firmware As String = "--"
    ''' <summary>
    ''' Compared as plain text with Current_TR3_Firmware in Check_Firmware_Version, so "2.5" and
    ''' "2.50" count as different. Current_TR3_Firmware stays "--" until the device has reported its
    ''' version.
    ''' </summary>
    Public Needed_TR3_Firmware As String = "2.5"

    'channel screens variables
    Public GTT70ActiveChannelPage As Short = 1
    ''' <summary>
    ''' Channel shown on the channel screen, 1 to 64; channel up and down wrap between these ends.
    ''' GTT70ActiveChannelPage above runs 1 to 2 in the 32-channel view and 1 to 8 in the 8-channel
    ''' view.
    ''' </summary>
    Public GTT70ActiveChannel As Short = 1
    ''' <summary>
    ''' When True, the channel screen acts on audio channel 0, which plays the preview, instead of
    ''' GTT70ActiveChannel. Most navigation buttons are refused in this mode.
    ''' </summary>
    Public GTT70PreviewMode As Boolean = False

    'message box data and variables
    Private msgbox_x As Short = 200
    ''' <summary>
    ''' The box is 400 by 180 at 200,150, which centres it on the 800 by 480 touch area: (800−400)/2
    ''' = 200 and (480−180)/2 = 150. Show_Message, Clear_Message and Define_Message_Labels derive
    ''' every position from these four values.
    ''' </summary>
    Private msgbox_y As Short = 150
    Private msgbox_width As Short = 400
    Private msgbox_height As Short = 180

    'display variables
    Private channelscreen2_new_selection As Byte = 0
    ''' <summary>
    ''' Selection state for edit page 2. Values are the button numbers of the value fields (11, 14,
    ''' 16, 17, 19, 20, 22, 23, 25), which equal their label indices; 0 means none. The old value
    ''' holds the highlighted field, so a change redraws just two names. selected_parameter survives
    ''' page changes, so the highlight can be restored.
    ''' </summary>
    Private channelscreen2_old_selection As Byte = 0
    Private channelscreen2_selected_parameter As Byte = 0
    ''' <summary>
    ''' Public flag. This module clears it before calibration and before the switch to mass storage,
    ''' and sets it again when calibration finishes or is cancelled.
    ''' </summary>
    Public TR3RemovalDetection As Boolean = True
    ''' <summary>
    ''' 1 = 32-channel main view, 2 = 8-channel main view, 3 = channel screen. The previous value is
    ''' saved before the channel screen opens, so Exit returns to the view it came from.
    ''' </summary>
    Public GTT70ActiveScreen As Integer = 1
    Public GTT70ActiveScreen_Previous As Integer = 1
    ''' <summary>
    ''' Channel screen page: 1 for playback, 2 for parameters. It is kept when the channel screen is
    ''' left, so the screen reopens on the same page.
    ''' </summary>
    Public GTT70ActiveEditPage As Short = 1

    ' **********************************************************************************************
    ' * Subroutine: Init_Display
    ' *
    ' * Initialises the TR-3 display
    ' * This routine gets called whenever the remote is connected with the program.
    ' *
    ' * Parameters:
    ' *  
    ' * 
    ' **********************************************************************************************
    Public Sub Init_Display()

        'clear display
        ClearScreen()

        'clear all buffer contents
        ClearAllBuffers()

        'clear stored last used font settings
        current_font = 255
        ' Both caches are reset because the device has just been cleared. With 255 the next
        ' SetCurrentFont and SetFontSize send real commands instead of trusting stale values.
        current_font_size = 255

        'wait in case of hotplug insert of TR-3
        Wait(250)

        'get module string
        GetModuleString()

        'get firmware revision
        GetProtocolRevision()

        'load default settings
        SetBacklightBrightness()
        ' Preferences are applied before anything is drawn: backlight level, GPO output, touch
        ' reporting style, normal font rendering and a black background for text drawing.
        Set_GPO()
        ChangeTouchReportingStyle(9)
        SetFontRenderingStyle(0)
        SetBackgroundDrawingColour(0, 0, 0)

        'load fonts
        LoadFont(1, "calibri18.fon")
        ' Font slots 1 to 5 are what SetCurrentFont and CreateLabel later name by number. Loading
        ' them here, before any label is defined, keeps those numbers meaningful.
        LoadFont(2, "calibri12.fon")
        LoadFont(3, "calibri27.fon")
        LoadFont(4, "calibri17.fon")
        LoadFont(5, "webdings28.fon")

        'load bitmaps
        LoadBitmap(1, "btn130black.bmp")
        ' Bitmap slots 1 to 8 hold the button images. Slot 1 is drawn at the 130-wide bottom and
        ' top touch zones and slot 2 at the 100-wide favourite zones; slot 3 serves as the active
        ' Preview button.
        LoadBitmap(2, "btn100black.bmp")
        LoadBitmap(3, "btn130red.bmp")
        LoadBitmap(4, "btn100red.bmp")
        LoadBitmap(5, "btn130green.bmp")
        LoadBitmap(6, "btn100green.bmp")
        LoadBitmap(7, "btn130orange.bmp")
        LoadBitmap(8, "btn100orange.bmp")

        'set label defines
        Define_Message_Labels()

        'draw full screen
        Draw_Active_Screen(True)
        ' The labels must exist before this call. Draw_Active_Screen defines the labels and bar
        ' graphs of the layout, and Draw_All_Channels then fills them for the current page.
        Draw_All_Channels(True, True, True)

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Close_Display
    ' *
    ' * Shuts down the TR-3 display
    ' * This routine gets called when the remote is disconnected from the program.
    ' *
    ' * Parameters:
    ' *  
    ' * 
    ' **********************************************************************************************
    Public Sub Close_Display()

        'clear all touch regions
        ClearAllTouchRegions()

        'reset remote
        ResetModule()

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Touch_Coordinate_Regions
    ' *
    ' * Handles incoming data from the TR-3 to this application.
    ' * The application then decodes what has been sent by the TR-3.
    ' * This subroutine gets called from the HandleRemoteData subroutine
    ' * in RS232Remotes.vb when command = TOUCH_COORDINATE_REGION
    ' *
    ' * Incoming data from the TR-3: 4 bytes
    ' * Byte 1 = x_kor_hibyte
    ' * Byte 2 = x_kor_lobyte
    ' * Byte 3 = y_kor_hibyte
    ' * Byte 4 = y_kor_lobyte
    ' * 
    ' * Parameters:
    ' *  x_kor_hibyte = Hibyte for x coordinate 
    ' *  x_kor_lobyte = Lobyte for x coordinate 
    ' *  y_kor_hibyte = Hibyte for y coordinate 
    ' *  y_kor_lobyte = Lobyte for y coordinate 
    ' * 
    ' **********************************************************************************************
    Public Sub Touch_Coordinate_Regions(ByVal x_kor_hibyte As Integer, ByVal x_kor_lobyte As Integer, _
           ByVal y_kor_hibyte As Integer, ByVal y_kor_lobyte As Integer)

        Dim x_kor As Integer
        Dim y_kor As Integer

        ' Rebuilds 16-bit coordinates from the high and low bytes. For example, high 2 and low 188
        ' give 2×256 + 188 = 700.
        x_kor = ((x_kor_hibyte << 8) + x_kor_lobyte)
        y_kor = ((y_kor_hibyte << 8) + y_kor_lobyte)

        ' Zones use strict comparisons, so a touch exactly on a zone edge or in the gaps between
        ' bottom buttons (such as 130 to 134) does nothing. Main views 1 and 2 share one layout;
        ' the channel screen splits by edit page.
        Select Case GTT70ActiveScreen
            Case 1, 2
                'mainscreen 32 or 8 channels
                'preset up down
                If y_kor > 0 And y_kor < 60 Then
                    If x_kor > 536 And x_kor < 666 Then
                        Mainscreen_Functions(1)
                    ElseIf x_kor > 670 And x_kor < 800 Then
                        Mainscreen_Functions(2)
                    End If
                End If

                'stop all # channel # view # options # select page up down
                If y_kor > 420 And y_kor < 480 Then
                    If x_kor > 0 And x_kor < 130 Then
                        Mainscreen_Functions(3)
                    ElseIf x_kor > 134 And x_kor < 264 Then
                        Mainscreen_Functions(4)
                    ElseIf x_kor > 268 And x_kor < 398 Then
                        Mainscreen_Functions(5)
                    ElseIf x_kor > 402 And x_kor < 532 Then
                        Mainscreen_Functions(6)
                    ElseIf x_kor > 536 And x_kor < 666 Then
                        Mainscreen_Functions(7)
                    ElseIf x_kor > 670 And x_kor < 800 Then
                        Mainscreen_Functions(8)
                    End If
                End If

            ' Both edit pages share the top and bottom button geometry, but they pass their
            ' numbers to different handlers.
            Case 3
                Select Case GTT70ActiveEditPage
                    Case 1
                        'top buttons
                        If y_kor > 0 And y_kor < 60 Then
                            If x_kor > 536 And x_kor < 666 Then
                                'channel down
                                Channelscreen_1_Functions(1)
                            ElseIf x_kor > 670 And x_kor < 800 Then
                                'channel up
                                Channelscreen_1_Functions(2)
                            End If
                        End If

                        'progressbar time and count down
                        If y_kor > 200 And y_kor < 270 Then
                            ' The 600-pixel band from 100 to 700 covers the position bar. The raw
                            ' x goes on unchanged and is turned into a percentage in
                            ' Channelscreen_1_Functions.
                            If x_kor > 100 And x_kor < 700 Then
                                'change playing pos
                                Channelscreen_1_Functions(9, x_kor)
                            End If
                        End If

                        'favorite buttons play pause stop spool jump
                        If y_kor > 300 And y_kor < 365 Then
                            ' Seven 100-wide favourite buttons, 102 apart from x 43, matching the
                            ' bitmaps drawn by Draw_Editscreen_1. They are numbered 10 to 16.
                            If x_kor > 43 And x_kor < 143 Then
                                Channelscreen_1_Functions(10)
                            ElseIf x_kor > 145 And x_kor < 245 Then
                                Channelscreen_1_Functions(11)
                            ElseIf x_kor > 247 And x_kor < 347 Then
                                Channelscreen_1_Functions(12)
                            ElseIf x_kor > 349 And x_kor < 449 Then
                                Channelscreen_1_Functions(13)
                            ElseIf x_kor > 451 And x_kor < 551 Then
                                Channelscreen_1_Functions(14)
                            ElseIf x_kor > 553 And x_kor < 653 Then
                                Channelscreen_1_Functions(15)
                            ElseIf x_kor > 655 And x_kor < 755 Then
                                Channelscreen_1_Functions(16)
                            End If
                        End If

                        'bottom buttons exit preview cue options page down and page up
                        If y_kor > 420 And y_kor < 480 Then
                            If x_kor > 0 And x_kor < 130 Then
                                Channelscreen_1_Functions(3)
                            ElseIf x_kor > 134 And x_kor < 264 Then
                                Channelscreen_1_Functions(4)
                            ElseIf x_kor > 268 And x_kor < 398 Then
                                Channelscreen_1_Functions(5)
                            ElseIf x_kor > 402 And x_kor < 532 Then
                                Channelscreen_1_Functions(6)
                            ElseIf x_kor > 536 And x_kor < 666 Then
                                Channelscreen_1_Functions(7)
                            ElseIf x_kor > 670 And x_kor < 800 Then
                                Channelscreen_1_Functions(8)
                            End If
                        End If


                    Case 2
                        'top buttons
                        If y_kor > 0 And y_kor < 60 Then
                            If x_kor > 536 And x_kor < 666 Then
                                'channel down
                                Channelscreen_2_Functions(1)
                            ElseIf x_kor > 670 And x_kor < 800 Then
                                'channel up
                                Channelscreen_2_Functions(2)
                            End If
                        End If

                        'row 1 values and labels
                        If y_kor > 90 And y_kor < 140 Then
                            ' Page 2 grid: six 50-high rows 51 apart from y 90, and three columns
                            ' split at x 268 and 534, matching Draw_Editscreen_2. Button numbers
                            ' run 9 to 25 left to right, row by row, and equal the value-label
                            ' indices. An x of exactly 268 or 534 falls in no column.
                            If x_kor > 2 And x_kor < 268 Then
                                'change restart
                                Channelscreen_2_Functions(9)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change range
                                Channelscreen_2_Functions(10)
                            ElseIf x_kor > 534 And x_kor < 800 Then
                                'change group play
                                Channelscreen_2_Functions(11)
                            End If
                        End If

                        'row 2 values and labels
                        If y_kor > 141 And y_kor < 191 Then
                            If x_kor > 2 And x_kor < 268 Then
                                'change loop
                                Channelscreen_2_Functions(12)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change fades enabled
                                Channelscreen_2_Functions(13)
                            ElseIf x_kor > 534 And x_kor < 800 Then
                                'change group stop
                                Channelscreen_2_Functions(14)
                            End If
                        End If

                        'row 3 values and labels
                        If y_kor > 192 And y_kor < 242 Then
                            If x_kor > 2 And x_kor < 268 Then
                                'change pause
                                Channelscreen_2_Functions(15)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change fade-in time
                                Channelscreen_2_Functions(16)
                            ElseIf x_kor > 534 And x_kor < 800 Then
                                'change volume
                                Channelscreen_2_Functions(17)
                            End If
                        End If

                        'row 4 values and labels
                        If y_kor > 243 And y_kor < 293 Then
                            If x_kor > 2 And x_kor < 268 Then
                                'change hold
                                Channelscreen_2_Functions(18)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change fade-in curve
                                Channelscreen_2_Functions(19)
                            ElseIf x_kor > 534 And x_kor < 800 Then
                                'change pan
                                Channelscreen_2_Functions(20)
                            End If
                        End If

                        'row 5 values and labels
                        If y_kor > 294 And y_kor < 344 Then
                            If x_kor > 2 And x_kor < 268 Then
                                'change jump
                                Channelscreen_2_Functions(21)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change fade-out time
                                Channelscreen_2_Functions(22)
                            ElseIf x_kor > 534 And x_kor < 800 Then
                                'change varispeed
                                Channelscreen_2_Functions(23)
                            End If
                        End If

                        'row 6 values and labels
                        If y_kor > 345 And y_kor < 395 Then
                            ' Row 6 has two parameters; its third column has no button.
                            If x_kor > 2 And x_kor < 268 Then
                                'change auto
                                Channelscreen_2_Functions(24)
                            ElseIf x_kor > 268 And x_kor < 534 Then
                                'change fade-out curve
                                Channelscreen_2_Functions(25)
                            End If
                        End If

                        'bottom buttons exit value down value up page down and page up
                        If y_kor > 420 And y_kor < 480 Then
                            ' Same six bottom zones as page 1, numbered 3 to 8.
                            If x_kor > 0 And x_kor < 130 Then
                                Channelscreen_2_Functions(3)
                            ElseIf x_kor > 134 And x_kor < 264 Then
                                Channelscreen_2_Functions(4)
                            ElseIf x_kor > 268 And x_kor < 398 Then
                                Channelscreen_2_Functions(5)
                            ElseIf x_kor > 402 And x_kor < 532 Then
                                Channelscreen_2_Functions(6)
                            ElseIf x_kor > 536 And x_kor < 666 Then
                                Channelscreen_2_Functions(7)
                            ElseIf x_kor > 670 And x_kor < 800 Then
                                Channelscreen_2_Functions(8)
                            End If
                        End If

                End Select
        End Select

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Mainscreen_Functions
    ' *
    ' * Executes functions depending on which touch button is pressed
    ' *
    ' * Parameters:
    ' *  button = Button number 
    ' * 
    ' **********************************************************************************************
    Public Sub Mainscreen_Functions(ByVal button As Byte)

        ' Feedback is given before the action, whatever the button number.
        Play_Feedback_Sound()

        Select Case button
            Case 1
                'preset up down
                Presets.Previous_Preset()
            Case 2
                Presets.Next_Preset()
            Case 3
                ' Stop All calls PanicStop with 1 and 64, the bounds of the channel numbers used
                ' throughout this module.
                Audio.PanicStop(1, 64)
            Case 4
                ' The current view is remembered before the switch, so Exit on the channel screen
                ' returns to the 32- or 8-channel view. The channel screen opens on the channel
                ' selected in the main program.
                GTT70ActiveScreen_Previous = GTT70ActiveScreen
                'edit
                GTT70ActiveScreen = 3
                GTT70ActiveChannel = SelectedChannel
                Draw_Active_Screen(True)
            Case 5
                'switch between 32 and 8 channels
                If GTT70ActiveScreen = 1 Then
                    GTT70ActiveScreen = 2
                    My.Forms.Preferences.rbtnGTT70A8Channels.Checked = True
                ElseIf GTT70ActiveScreen = 2 Then
                    GTT70ActiveScreen = 1
                    My.Forms.Preferences.rbtnGTT70A32Channels.Checked = True
                End If
                GTT70ActiveChannelPage = 1
                XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                Draw_Active_Screen(False)
                Draw_All_Channels(True, True, True)
            Case 6

            Case 7
                'select page up down
                If GTT70ActiveScreen = 1 And GTT70ActiveChannelPage = 2 Then
                    GTT70ActiveChannelPage = 1
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                End If
                If GTT70ActiveScreen = 2 And GTT70ActiveChannelPage > 1 Then
                    GTT70ActiveChannelPage = GTT70ActiveChannelPage - 1
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                ElseIf GTT70ActiveScreen = 2 And GTT70ActiveChannelPage = 1 Then
                    GTT70ActiveChannelPage = 8
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                End If
            Case 8
                'select page up down
                If GTT70ActiveScreen = 1 And GTT70ActiveChannelPage = 1 Then
                    GTT70ActiveChannelPage = 2
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                End If
                If GTT70ActiveScreen = 2 And GTT70ActiveChannelPage < 8 Then
                    GTT70ActiveChannelPage = GTT70ActiveChannelPage + 1
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                ElseIf GTT70ActiveScreen = 2 And GTT70ActiveChannelPage = 8 Then
                    GTT70ActiveChannelPage = 1
                    XKeys_Matrix_Switch_Leds_based_on_TR3_Layer()
                    Draw_All_Channels(True, True, True)
                End If
        End Select

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Channelscreen_1_Functions
    ' *
    ' * Executes functions depending on which touch button is pressed
    ' *
    ' * Parameters:
    ' *  button = Button number 
    ' * 
    ' **********************************************************************************************
    Public Sub Channelscreen_1_Functions(ByVal button As Byte, Optional ByVal value As Integer = 0)

        'in preview mode playback functions can be pressed only if the sound is playing
        If GTT70PreviewMode = True Then
            ' The gate runs before feedback, so a refused press returns silently. In preview mode,
            ' channel stepping, exit, cue, paging and both jump buttons are refused, and the
            ' position bar reacts only while the preview on channel 0 is playing or paused.
            Select Case button
                    'buttons not available in preview mode
                Case 1, 2, 3, 5, 6, 7, 8, 15, 16
                    Exit Sub
                    'playback position
                Case 9
                    If ADJS_ChannelIsPlaying(0) = False And ADJS_ChannelIsPaused(0) = False Then
                        Exit Sub
                    End If
            End Select
        Else
            ' Outside preview mode, a preview cannot start while the active channel is playing or
            ' paused. The position bar needs that channel to be playing or paused.
            Select Case button
                    'preview
                Case 4
                    If ADJS_ChannelIsPlaying(GTT70ActiveChannel) = True Then
                        Exit Sub
                    End If
                    If ADJS_ChannelIsPaused(GTT70ActiveChannel) = True Then
                        Exit Sub
                    End If
                    'playback position
                Case 9
                    If ADJS_ChannelIsPlaying(GTT70ActiveChannel) = False And ADJS_ChannelIsPaused(GTT70ActiveChannel) = False Then
                        Exit Sub
                    End If
            End Select
        End If


        Play_Feedback_Sound()
        Select Case button
            Case 1
                'channel down
                GTT70ActiveChannel -= 1
                ' Wraps below 1 round to 64: channel 1 stepped down gives 0, which becomes 64.
                If GTT70ActiveChannel < 1 Then GTT70ActiveChannel = 64
                SelectChannel(GTT70ActiveChannel)
            Case 2
                'channel up
                GTT70ActiveChannel += 1
                ' Wraps above 64 round to 1.
                If GTT70ActiveChannel > 64 Then GTT70ActiveChannel = 1
                SelectChannel(GTT70ActiveChannel)
            Case 3
                'exit
                GTT70PreviewMode = False
                ' Returns to the main view stored when the channel screen was opened and rebuilds
                ' it fully, including every channel of its current page.
                GTT70ActiveScreen = GTT70ActiveScreen_Previous
                Draw_Active_Screen(True)
                Draw_All_Channels(True, True, True)
            Case 4
                'preview 
                If GTT70PreviewMode = False Then
                    ' Entering preview redraws the Preview button from bitmap slot 3 with black
                    ' text, then greys the refused buttons. The greying runs before the flag is
                    ' set, because Draw_Cue_Button, called from it, returns at once while preview
                    ' mode is on.
                    Draw_Color_Button(3, 134, 420, "Preview", 154, 420, 0, 0, 0, 20, 3)
                    Draw_Buttons_For_Preview_Mode(False)
                    GTT70PreviewMode = True
                Else
                    ' Any running or paused preview is stopped before preview mode is left, so
                    ' channel 0 does not keep playing or stay paused unseen.
                    If ADJS_ChannelIsPlaying(0) = True Or ADJS_ChannelIsPaused(0) = True Then
                        Preview_Stop()
                    End If
                    ' Leaving preview restores the button from slot 1 with white text. The flag is
                    ' cleared before Draw_Buttons_For_Preview_Mode so the Cue button can be
                    ' redrawn; the active channel's own time, length and position then replace the
                    ' preview values.
                    Draw_Color_Button(1, 134, 420, "Preview", 154, 420, 255, 255, 255, 20, 3)
                    GTT70PreviewMode = False
                    Draw_Buttons_For_Preview_Mode(True)
                    Update_Editscreen_1_Parameters()
                End If
            Case 5
                'reset cue in point
                If Preset_TempBuffer.CueInPoint(GTT70ActiveChannel) > 0 Then
                    ADJS_ResetCueInPoint(GTT70ActiveChannel)
                Else
                    Show_Message("", "Searching for Cue point", "Please wait...", "", "", 0, False)
                    ADJS_FindCueInPoint(GTT70ActiveChannel, False)
                    Clear_Message()
                End If
            Case 6
            Case 7
            Case 8
                'page +, shows editscreen 2
                GTT70ActiveEditPage = 2

                ' A full redraw clears the screen; Draw_Channel_Screen then draws page 2 with its
                ' buttons, labels and values.
                Draw_Active_Screen(True)
            Case 9
                Dim playback_percent As Short = 0
                ' Maps the touch x to 0 to 100. The band starts at 100 and is 600 wide, so each
                ' percent is 6 pixels. x = 400 gives (400−100)/6 = 50. x = 103 gives 0.5, which
                ' Math.Round rounds to even, 0. x = 699 gives 99.83, which rounds to 100.
                playback_percent = Math.Round((value - 100) / 6)
                ' The new position is drawn at once instead of waiting for the next playback
                ' update.
                If GTT70PreviewMode = True Then
                    ADJS_SetPlaybackPositionPercent(0, playback_percent)
                    Draw_Progressbar_Channelscreen(0, playback_percent)
                    Draw_Channel_Time_Channelscreen(0)
                Else
                    ADJS_SetPlaybackPositionPercent(GTT70ActiveChannel, playback_percent)
                    Draw_Progressbar_Channelscreen(GTT70ActiveChannel, playback_percent)
                    Draw_Channel_Time_Channelscreen(GTT70ActiveChannel)
                End If
            Case 10
                ' While spooling, Play just stops the spool. In preview mode, Play resumes a
                ' paused preview, sends a playing preview back to the start, and otherwise starts
                ' the active channel's loaded file on the preview channel.
                If SpoolDirection <> "" Then
                    SpoolStop()
                Else
                    If GTT70PreviewMode = True Then
                        If ADJS_ChannelIsPaused(0) = True Then
                            Preview_Resume()
                        ElseIf ADJS_ChannelIsPlaying(0) = True Then
                            ADJS_SetPlaybackPosition(0, 0, 0)
                        ElseIf ADJS_ChannelIsPlaying(0) = False Then
                            Preview_Play(Preset_TempBuffer.LoadedSoundFile(GTT70ActiveChannel))
                        End If
                    Else
                        PlayButtonPressed(GTT70ActiveChannel)
                    End If
                End If
            Case 11
                ' Pause and Stop first end a running spool, then act on the preview channel or on
                ' the active channel.
                If SpoolDirection <> "" Then
                    SpoolStop()
                End If
                If GTT70PreviewMode = True Then
                    Preview_Pause()
                Else
                    PauseSound_Chain(GTT70ActiveChannel)
                End If
            Case 12
                If SpoolDirection <> "" Then
                    SpoolStop()
                End If
                If GTT70PreviewMode = True Then
                    Preview_Stop()
                    ' After the preview stops, the time and countdown labels are refreshed from
                    ' channel 0 and the position bar is set to 0 directly.
                    UpdateLabel(2, ADJS_GetPlaybackPositionString(0, True, False))
                    UpdateLabel(3, ADJS_GetPlaybackCountdownString(0, True, False))
                    UpdateBarGraphValue(0, 0)
                Else
                    StopSound_Chain(GTT70ActiveChannel, ClickFix)
                End If
            Case 13
                ' Spooling needs a playing sound; a paused or stopped sound is ignored.
                If GTT70PreviewMode = True Then
                    If ADJS_ChannelIsPlaying(0) = False Then
                        Exit Sub
                    End If
                    SpoolRewind(0)
                Else
                    If ADJS_ChannelIsPlaying(GTT70ActiveChannel) = False Then
                        Exit Sub
                    End If
                    SpoolRewind(GTT70ActiveChannel)
                End If
            Case 14
                If GTT70PreviewMode = True Then
                    If ADJS_ChannelIsPlaying(0) = False Then
                        Exit Sub
                    End If
                    SpoolForward(0)
                Else
                    If ADJS_ChannelIsPlaying(GTT70ActiveChannel) = False Then
                        Exit Sub
                    End If
                    SpoolForward(GTT70ActiveChannel)
                End If
            Case 15
                ' After a jump, the labels, bar and Cue button are refreshed for the active
                ' channel.
                JumpToPrevious_Chain(GTT70ActiveChannel)
                Update_Editscreen_1_Parameters()
            Case 16
                JumpToNext_Chain(GTT70ActiveChannel)
                Update_Editscreen_1_Parameters()
        End Select

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Channelscreen_2_Functions
    ' *
    ' * Executes functions depending on which touch button is pressed
    ' *
    ' * Parameters:
    ' *  button = Button number 
    ' * 
    ' **********************************************************************************************
    Public Sub Channelscreen_2_Functions(ByVal button As Byte, Optional ByVal value As Integer = 0)

        ' Unlike page 1, this handler has no gate; feedback comes before the two dispatch passes
        ' below.
        Play_Feedback_Sound()

        Select Case button
                'somewhere in the value fields
            Case 11, 14, 16, 17, 19, 20, 22, 23, 25
                'update labels based on which parameter is pressed in editscreen 2
                channelscreen2_selected_parameter = button
                channelscreen2_new_selection = button

                If channelscreen2_old_selection <> channelscreen2_new_selection Then
                    Draw_Editscreen2_Parameter_Labels(channelscreen2_old_selection, False)
                    Draw_Editscreen2_Parameter_Labels(channelscreen2_new_selection, True)
                    channelscreen2_old_selection = channelscreen2_new_selection
                End If
        End Select

        ' Second pass: navigation, Value − and Value + on the selected field, and immediate
        ' toggles for the on/off fields (9, 10, 12, 13, 15, 18, 21, 24). The on/off fields take no
        ' part in the selection.
        Select Case button
            Case 1
                'channel down
                GTT70ActiveChannel -= 1
                If GTT70ActiveChannel < 1 Then GTT70ActiveChannel = 64
                SelectChannel(GTT70ActiveChannel)
            Case 2
                'channel up
                GTT70ActiveChannel += 1
                If GTT70ActiveChannel > 64 Then GTT70ActiveChannel = 1
                SelectChannel(GTT70ActiveChannel)
            Case 3
                'exit
                GTT70PreviewMode = False
                GTT70ActiveScreen = GTT70ActiveScreen_Previous
                Draw_Active_Screen(True)
                Draw_All_Channels(True, True, True)
            Case 5
                'change parameter value dec
                Select Case channelscreen2_selected_parameter
                    Case 11
                        Inc_Dec_PlayGroup(GTT70ActiveChannel, False, True)
                    Case 14
                        Inc_Dec_StopGroup(GTT70ActiveChannel, False, True)
                    Case 16
                        Inc_Dec_FadeIn(GTT70ActiveChannel, False)
                    Case 17
                        Inc_Dec_Volume(GTT70ActiveChannel, False, 1)
                    Case 19
                        Inc_Dec_FadeInCurve(GTT70ActiveChannel, False)
                    Case 20
                        Inc_Dec_Pan(GTT70ActiveChannel, False, 5)
                    Case 22
                        Inc_Dec_FadeOut(GTT70ActiveChannel, False)
                    Case 23
                        Inc_Dec_Varispeed(GTT70ActiveChannel, False)
                    Case 25
                        Inc_Dec_FadeOutCurve(GTT70ActiveChannel, False)
                End Select
            Case 6
                'change parameter value inc
                Select Case channelscreen2_selected_parameter
                    Case 11
                        Inc_Dec_PlayGroup(GTT70ActiveChannel, True, True)
                    Case 14
                        Inc_Dec_StopGroup(GTT70ActiveChannel, True, True)
                    Case 16
                        Inc_Dec_FadeIn(GTT70ActiveChannel, True)
                    Case 17
                        Inc_Dec_Volume(GTT70ActiveChannel, True, 1)
                    Case 19
                        Inc_Dec_FadeInCurve(GTT70ActiveChannel, True)
                    Case 20
                        Inc_Dec_Pan(GTT70ActiveChannel, True, 5)
                    Case 22
                        Inc_Dec_FadeOut(GTT70ActiveChannel, True)
                    Case 23
                        Inc_Dec_Varispeed(GTT70ActiveChannel, True)
                    Case 25
                        Inc_Dec_FadeOutCurve(GTT70ActiveChannel, True)
                End Select
            Case 7
                'page up down
                GTT70ActiveEditPage = 1  ' this dictates to which screen one is returning. 
                Draw_Active_Screen(True)
            Case 9
                'toggle restart
                SetRestart(GTT70ActiveChannel, (Not Preset_TempBuffer.Restart(GTT70ActiveChannel)))
                SfGridWrite.Set_Restart(GTT70ActiveChannel, Preset_TempBuffer.Restart(GTT70ActiveChannel))
                T3_Set_Restart(GTT70ActiveChannel, Preset_TempBuffer.Restart(GTT70ActiveChannel))
            Case 10
                'toggle range active
                SetRange(GTT70ActiveChannel, (Not Preset_TempBuffer.RangeEnabled(GTT70ActiveChannel)))
                SfGridWrite.Set_Range(GTT70ActiveChannel, Preset_TempBuffer.RangeEnabled(GTT70ActiveChannel))
            Case 12
                'toggle loop
                SetLoop(GTT70ActiveChannel, (Not Preset_TempBuffer.Looped(GTT70ActiveChannel)))
                SfGridWrite.Set_Loop(GTT70ActiveChannel, Preset_TempBuffer.Looped(GTT70ActiveChannel))
                T3_Set_Loop(GTT70ActiveChannel, Preset_TempBuffer.Looped(GTT70ActiveChannel))
            Case 13
                'toggle fades active
                SetFades(GTT70ActiveChannel, (Not Preset_TempBuffer.FadesEnabled(GTT70ActiveChannel)))
                SfGridWrite.Set_Fades(GTT70ActiveChannel, Preset_TempBuffer.FadesEnabled(GTT70ActiveChannel))
            Case 15
                'toggle pause
                SetPause(GTT70ActiveChannel, (Not Preset_TempBuffer.Pause(GTT70ActiveChannel)))
                SfGridWrite.Set_Pause(GTT70ActiveChannel, Preset_TempBuffer.Pause(GTT70ActiveChannel))
                T3_Set_Pause(GTT70ActiveChannel, Preset_TempBuffer.Pause(GTT70ActiveChannel))
            Case 18
                'toggle hold
                SetHold(GTT70ActiveChannel, (Not Preset_TempBuffer.Hold(GTT70ActiveChannel)))
                SfGridWrite.Set_Hold(GTT70ActiveChannel, Preset_TempBuffer.Hold(GTT70ActiveChannel))
                T3_Set_Hold(GTT70ActiveChannel, Preset_TempBuffer.Hold(GTT70ActiveChannel))
            Case 21
                'toggle jump
                SetJump(GTT70ActiveChannel, (Not Preset_TempBuffer.Jump(GTT70ActiveChannel)))
                SfGridWrite.Set_Jump(GTT70ActiveChannel, Preset_TempBuffer.Jump(GTT70ActiveChannel))
                T3_Set_Jump(GTT70ActiveChannel, Preset_TempBuffer.Jump(GTT70ActiveChannel))
            Case 24
                'toggle auto
                SetAuto(GTT70ActiveChannel, (Not Preset_TempBuffer.Auto(GTT70ActiveChannel)))
                SfGridWrite.Set_Auto(GTT70ActiveChannel, Preset_TempBuffer.Auto(GTT70ActiveChannel))
                T3_Set_Autostart(GTT70ActiveChannel, Preset_TempBuffer.Auto(GTT70ActiveChannel))
        End Select

    End Sub

    ' ==============================================================
    ' ====         DRAW MAINSCREEN 32 OR 8 CHANNELS            =====
    ' ==============================================================

    Public Sub Draw_Active_Screen(ByVal fullscreen As Boolean)

        ' A full redraw clears the screen first. A partial one leaves the top and bottom button
        ' rows in place, and the layout routine repaints the middle band.
        If fullscreen = True Then ClearScreen()

        Select Case GTT70ActiveScreen
            Case 1
                'mainscreen 32 channels
                Draw_Mainscreen_32(fullscreen)
            Case 2
                'mainscreen 8 channels
                Draw_Mainscreen_8(fullscreen)

            Case 3
                'channel screen
                Draw_Channel_Screen(fullscreen)

        End Select

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Draw_Mainscreen_32
    ' *
    ' * Configures and draws all objects on the TR-3 touchscreen for the 32 channel screen.
    ' *
    ' * Parameters:
    ' *  fullscreen = When set True, also draws elements common for all screens
    ' *
    ' **********************************************************************************************
    Public Sub Draw_Mainscreen_32(ByVal fullscreen As Boolean)

        ' Playback updates are dropped until the layout is rebuilt, because the labels and bar
        ' graphs they target are being redefined.
        no_screen_updates = True

        'frames shapes and labels
        If fullscreen = True Then
            'draw white background objects
            SetDrawingColour(255, 255, 255)
            ' A full redraw adds the parts common to both main views: the preset section outline
            ' and labels, the eight buttons, and the preset names.
            Draw_Preset_Section()
            Draw_Touchbuttons()
            Draw_Preset_Names()
        Else
            ' A partial redraw blacks out the band from y 60 to 420 (800 by 360) between the top
            ' and bottom button rows.
            SetDrawingColour(0, 0, 0)
            DrawFilledRectangle(0, 60, 800, 360)
        End If
        'channel frames and labels
        SetDrawingColour(255, 255, 255)
        ' Frames are drawn before the labels and bar graphs are defined over them.
        Draw_Screen_32()
        Create_Name_Labels_32()
        Create_Time_Labels_32()
        Draw_All_Channel_Numbers(255, 255, 255)
        Create_Progressbars_32()

        no_screen_updates = False

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Draw_Mainscreen_8
    ' *
    ' * Configures and draws all objects on the TR-3 touchscreen for the 8 channel screen.
    ' *
    ' * Parameters:
    ' *  fullscreen = When set True, also draws elements common for all screens
    ' *
    ' **********************************************************************************************
    Public Sub Draw_Mainscreen_8(ByVal fullscreen As Boolean)

        no_screen_updates = True

        'frames shapes and labels
        If fullscreen = True Then
            'draw white background objects
            SetDrawingColour(255, 255, 255)
            Draw_Preset_Section()
            Draw_Touchbuttons()
            Draw_Preset_Names()
        Else
            SetDrawingColour(0, 0, 0)
            DrawFilledRectangle(0, 60, 800, 360)
        End If
        'channel frames and labels
        SetDrawingColour(255, 255, 255)
        Draw_Screen_8()
        Create_Name_Labels_8()
        Create_Time_Labels_8()
        ' Forces the next SetTextColor to be sent even if the cached colour matches.
        force_text_color = True
        Draw_All_Channel_Numbers(255, 255, 255)
        Create_Progressbars_8()

        no_screen_updates = False

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Draw_Channel_Screen
    ' *
    ' * Draws first or second channel screen 
    ' *
    ' * Parameters:
    ' *  fullscreen = When set True, also draws elements common for all screens
    ' * 
    ' **********************************************************************************************
    Public Sub Draw_Channel_Screen(ByVal fullscreen As Boolean)

        no_screen_updates = True

        If fullscreen = True Then
            ClearScreen()
            SetDrawingColour(255, 255, 255)
            Draw_Touchbuttons()
        Else
            SetDrawingColour(0, 0, 0)
            DrawFilledRectangle(0, 60, 800, 360)
        End If
        ' Page 1 lays out the playback fields and fills them at once.
        Select Case GTT70ActiveEditPage
            Case 1
                Draw_Editscreen_1()
                Update_Editscreen_1_Parameters()
            Case 2
                Draw_Editscreen_2()
                ' Page 2 first draws every parameter name in white (26 has no name and draws
                ' nothing) and fills the values. It then re-highlights the earlier selection,
                ' because Draw_Editscreen_2 has just reset the highlight state.
                Dim n As Byte
                For n = 9 To 26
                    Draw_Editscreen2_Parameter_Labels(n, False)
                Next
                Update_Editscreen_2_Parameters()
                If channelscreen2_selected_parameter <> 0 Then
                    channelscreen2_new_selection = channelscreen2_selected_parameter
                    Draw_Editscreen2_Parameter_Labels(channelscreen2_new_selection, True)
                    channelscreen2_old_selection = channelscreen2_new_selection
                End If
            Case 3

        End Select

        no_screen_updates = False

    End Sub

    ' ==============================================================
    ' ====           DRAW FIRST CHANNELSCREEN                  =====
    ' ==============================================================

    Public Sub Draw_Editscreen_1()

        ' Layout of page 1: the channel box and name field on top, three fields for time,
        ' countdown and length, a position bar, and seven favourite buttons. Label indices 1 to 4
        ' and bar graph 0, defined here, are what Update_Editscreen_1_Parameters and the
        ' *_Channelscreen routines update.
        Dim n As Short
        Dim left_pos As Short

        'draw background objects
        SetDrawingColour(255, 255, 255)

        'basic structure channel screen
        'channel
        DrawFilledRectangle(0, 0, 50, 60)
        ' The filled 50 by 60 box holds the channel number; the outlined 481-wide box holds the
        ' name label.
        DrawRectangle(51, 0, 481, 60)
        'time countdown length
        DrawFilledRectangle(100, 100, 199, 30)
        DrawFilledRectangle(300, 100, 199, 30)
        DrawFilledRectangle(500, 100, 199, 30)
        'letter head for time countdown length
        SetCurrentFont(3)
        SetFontSize(20)
        SetTextColor(0, 0, 0)
        SetTextInsertionPoint(165, 85)
        ' The headings are one string, spaced so that its words sit over the three 199-wide fields
        ' at x 100, 300 and 500.
        PrintUnicodeText("Time               Countdown             Length")
        'value fields for time countdown length
        DrawRectangle(100, 130, 199, 50)
        DrawRectangle(300, 130, 199, 50)
        DrawRectangle(500, 130, 199, 50)
        ' Label buffers 1 to 4 are cleared before they are defined again below.
        ClearSingleBuffer(4, 1)
        ClearSingleBuffer(4, 2)
        ClearSingleBuffer(4, 3)
        ClearSingleBuffer(4, 4)
        'channel nr and channel name
        CreateLabel(1, 45, 0, 481, 60, 0, 0, 0, 3, 255, 255, 255)
        'time, countdown and music length
        CreateLabel(2, 100, 130, 199, 50, 0, 1, 2, 3, 255, 255, 255)
        CreateLabel(3, 300, 130, 199, 50, 0, 1, 2, 3, 255, 255, 255)
        CreateLabel(4, 500, 130, 199, 50, 0, 1, 2, 3, 255, 255, 255)

        'playback position progress bar with header
        DrawFilledRectangle(100, 200, 600, 70)
        SetCurrentFont(4)
        SetFontSize(20)
        force_text_color = True
        SetTextColor(0, 0, 0)
        SetTextInsertionPoint(368, 216)
        PrintUnicodeText("Position")

        'playback pos
        DefinePlainBarGraph(0, 0, 100, 102, 220, 596, 48, 0, 200, 255, 0, 0, 0)

        ' Bar graph 0 spans 102 to 698 with range 0 to 100, inside the 100 to 700 touch band, and
        ' it starts empty.
        UpdateBarGraphValue(0, 0)
        'favorite key buttons
        left_pos = 43
        n = 1
        Do
            ' Seven 100-wide button bitmaps (slot 2) at x 43, 145, and so on up to 655, stepping
            ' 102, matching the favourite touch zones.
            DisplayBitmap(2, left_pos, 300)
            left_pos = left_pos + 102
            n = n + 1
        Loop Until n > 7
        'icons for editscreen favorite keys
        SetCurrentFont(5)
        SetFontSize(20)
        SetTextColor(255, 255, 255)
        ' One icon character per button in font 5, printed at x 75 + 102·(n−1); the sixth is at 75
        ' + 510 = 585. Draw_Buttons_For_Preview_Mode reprints the sixth and seventh icons at these
        ' same points.
        Dim buttons As String = "4;<789:"
        left_pos = 75
        n = 1
        Do
            SetTextInsertionPoint(left_pos, 302)
            'draw icons for editscreen 1 favorite keys
            PrintUnicodeText(buttons.Substring(n - 1, 1))
            left_pos = left_pos + 102
            n = n + 1
        Loop Until n > 7

    End Sub

    ''' <summary>
    ''' Refreshes page 1 for GTT70ActiveChannel: number box, name, time, countdown, length, position
    ''' bar and Cue button.
    ''' </summary>
    Public Sub Update_Editscreen_1_Parameters()

        'clear display
        SetDrawingColour(255, 255, 255)
        DrawFilledRectangle(0, 0, 50, 60)

        'channel name
        SetCurrentFont(3)
        SetFontSize(20)
        SetTextColor(0, 0, 0)
        ' Single-digit numbers start further right (18 instead of 10), so they sit roughly centred
        ' in the 50-wide box.
        If GTT70ActiveChannel < 10 Then
            SetTextInsertionPoint(18, 2)
        Else
            SetTextInsertionPoint(10, 2)
        End If
        PrintUnicodeText(GTT70ActiveChannel.ToString)

        ' A caption channel shows its current entry from its file list; other channels show the
        ' loaded file's name from ExtractFilename.
        If Preset_TempBuffer.IsCaption(GTT70ActiveChannel) = True Then
            Draw_Channel_Name_Editscreen(GTT70ActiveChannel, Preset_TempBuffer.ChannelFileList_FilePath(GTT70ActiveChannel, Preset_TempBuffer.PathlistIndex(GTT70ActiveChannel)))
        Else
            Draw_Channel_Name_Editscreen(GTT70ActiveChannel, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(GTT70ActiveChannel), False))
        End If

        'time and countdown
        UpdateLabel(2, ADJS_GetPlaybackPositionString(GTT70ActiveChannel, True, False))
        UpdateLabel(3, ADJS_GetPlaybackCountdownString(GTT70ActiveChannel, True, False))
        UpdateLabel(4, ADJS_GetSoundLengthString(GTT70ActiveChannel))

        UpdateBarGraphValue(0, ADJS_GetPlaybackPositionAsPercent(GTT70ActiveChannel))
        Draw_Cue_Button(GTT70ActiveChannel, True)

    End Sub
    ''' <summary>
    ''' Redraws the third bottom button (x 268) as Cue, with a marker character added when the
    ''' active channel has a cue-in point. It does nothing unless the channel screen is on page 1
    ''' for the active channel, outside preview mode. With enabled False the text is drawn grey
    ''' (150,150,150).
    ''' </summary>
    Public Sub Draw_Cue_Button(ByVal channel As Short, ByVal enabled As Boolean)

        Dim Cue_Exist_Marker As Boolean = False

        'only allowed in channel screen
        If GTT70ActiveScreen <> 3 Then Exit Sub
        'only allowed when in editscreen 1
        If GTT70ActiveEditPage <> 1 Then Exit Sub
        'only allowed for selected channel
        If channel <> GTT70ActiveChannel Then Exit Sub
        'only initialize when no sound is in preview
        If GTT70PreviewMode = True Then Exit Sub

        If Preset_TempBuffer.CueInPoint(GTT70ActiveChannel) > 0 Then
            Cue_Exist_Marker = True
        Else
            Cue_Exist_Marker = False
        End If

        DisplayBitmap(1, 268, 420)
        SetCurrentFont(3)
        SetFontSize(20)
        If enabled = False Then
            SetTextColor(150, 150, 150)
        Else
            SetTextColor(255, 255, 255)
        End If
        SetTextInsertionPoint(311, 420)

        ' The added character is the same one page 2 uses to mark an option that is on.
        If Cue_Exist_Marker = True Then
            PrintUnicodeText("Cue " & ChrW(55307))
        Else
            PrintUnicodeText("Cue")
        End If

    End Sub

    ' ==============================================================
    ' ====         DRAW SECOND CHANNELSCREEN                  =====
    ' ==============================================================

    Public Sub Draw_Editscreen_2()

        ' Six rows of three fields. Each field has a 75-wide value box carrying label n and a
        ' 191-wide box for the name printed by Draw_Editscreen2_Parameter_Labels. Columns step 75
        ' + 191 = 266, giving x 2, 268 and 534; rows step 51 from y 90.
        Dim left_pos, right_pos, offset_big_field, offset_small_field, top_pos As Short
        Dim i As Byte
        Dim row As Byte
        Dim n As Byte

        top_pos = 90
        left_pos = 2
        right_pos = 76
        offset_small_field = 75
        offset_big_field = 191
        n = 9

        ' Selection highlighting is reset because every name is about to be drawn unhighlighted.
        ' Draw_Channel_Screen restores the highlight from channelscreen2_selected_parameter.
        channelscreen2_new_selection = 0
        channelscreen2_old_selection = 0

        'draw background objects
        SetDrawingColour(255, 255, 255)

        'basic structure channel screen
        'channel
        DrawFilledRectangle(0, 0, 50, 60)
        DrawRectangle(51, 0, 481, 60)
        ClearSingleBuffer(4, 1)
        CreateLabel(1, 45, 0, 481, 60, 0, 0, 0, 3, 255, 255, 255)

        SetDrawingColour(210, 210, 210)
        For row = 1 To 6
            For i = 1 To 3
                DrawRectangle(left_pos, top_pos, offset_small_field, 50)
                ' Label numbers run 9 to 26 row by row: row r, column c gives 9 + 3(r−1) + (c−1).
                ' For Volume, row 3 column 3, that is 9 + 6 + 2 = 17.
                ClearSingleBuffer(4, n)
                CreateLabel(n, left_pos, top_pos, offset_small_field, 50, 0, 1, 2, 3, 255, 255, 255)
                DrawRectangle(right_pos, top_pos, offset_big_field, 50)
                left_pos = left_pos + (offset_small_field + offset_big_field)
                right_pos = right_pos + (offset_small_field + offset_big_field)
                n = n + 1
            Next
            ' Back to the first column for the next row.
            left_pos = 2
            right_pos = 76

            'next row
            top_pos = top_pos + 51
        Next

    End Sub
    ''' <summary>
    ''' Prints one parameter name beside its value field, green when selected and white otherwise.
    ''' Names sit at x 80, 346 and 612 (4 pixels inside each name box) and at y 87 + 51·row.
    ''' parameter_nr uses the same numbering as the labels and touch buttons; 26 and numbers outside
    ''' 9 to 26 draw nothing.
    ''' </summary>
    Public Sub Draw_Editscreen2_Parameter_Labels(ByVal parameter_nr As Byte, ByVal selected As Boolean)

        Dim left_pos_1 As Short
        Dim left_pos_2 As Short
        Dim left_pos_3 As Short

        left_pos_1 = 80
        left_pos_2 = 346
        left_pos_3 = 612

        'parameter colums with headings and value fields
        SetCurrentFont(3)
        SetFontSize(20)
        'text white, highlight green
        If selected = True Then
            SetTextColor(0, 255, 0)
        Else
            SetTextColor(255, 255, 255)
        End If

        Select Case parameter_nr
            Case 9
                SetTextInsertionPoint(left_pos_1, 87)
                PrintUnicodeText("Restart")
            Case 10
                SetTextInsertionPoint(left_pos_2, 87)
                PrintUnicodeText("Range active")
            Case 11
                SetTextInsertionPoint(left_pos_3, 87)
                PrintUnicodeText("Play Group")
            Case 12
                SetTextInsertionPoint(left_pos_1, 138)
                PrintUnicodeText("Loop")
            Case 13
                SetTextInsertionPoint(left_pos_2, 138)
                PrintUnicodeText("Fades active")
            Case 14
                SetTextInsertionPoint(left_pos_3, 138)
                PrintUnicodeText("Stop Group")
            Case 15
                SetTextInsertionPoint(left_pos_1, 189)
                PrintUnicodeText("Pause")
            Case 16
                SetTextInsertionPoint(left_pos_2, 189)
                PrintUnicodeText("Fade-In (sec)")
            Case 17
                SetTextInsertionPoint(left_pos_3, 189)
                PrintUnicodeText("Volume (dB)")
            Case 18
                SetTextInsertionPoint(left_pos_1, 240)
                PrintUnicodeText("Hold")
            Case 19
                SetTextInsertionPoint(left_pos_2, 240)
                PrintUnicodeText("Fade-In Curve")
            Case 20
                SetTextInsertionPoint(left_pos_3, 240)
                PrintUnicodeText("Panning (L/R)")
            Case 21
                SetTextInsertionPoint(left_pos_1, 291)
                PrintUnicodeText("Jump")
            Case 22
                SetTextInsertionPoint(left_pos_2, 291)
                PrintUnicodeText("Fade-Out (sec)")
            Case 23
                SetTextInsertionPoint(left_pos_3, 291)
                PrintUnicodeText("Varispeed (%)")
            Case 24
                SetTextInsertionPoint(left_pos_1, 342)
                PrintUnicodeText("Auto")
            Case 25
                SetTextInsertionPoint(left_pos_2, 342)
                PrintUnicodeText("Fade-Out Curve")
            Case 26

        End Select


    End Sub
    ''' <summary>
    ''' Refreshes page 2 for the active channel: number box, name, then each value label through
    ''' Set_Single_Editscreen_2_Parameter. The parameter strings must match its Case names exactly,
    ''' or that label is left as it was.
    ''' </summary>
    Public Sub Update_Editscreen_2_Parameters()

        'clear display
        SetDrawingColour(255, 255, 255)
        DrawFilledRectangle(0, 0, 50, 60)

        'channel name
        SetCurrentFont(3)
        SetFontSize(20)
        SetTextColor(0, 0, 0)
        If GTT70ActiveChannel < 10 Then
            SetTextInsertionPoint(18, 2)
        Else
            SetTextInsertionPoint(10, 2)
        End If
        PrintUnicodeText(GTT70ActiveChannel.ToString)
        If Preset_TempBuffer.IsCaption(GTT70ActiveChannel) = True Then
            Draw_Channel_Name_Editscreen(GTT70ActiveChannel, Preset_TempBuffer.ChannelFileList_FilePath(GTT70ActiveChannel, Preset_TempBuffer.PathlistIndex(GTT70ActiveChannel)))
        Else
            Draw_Channel_Name_Editscreen(GTT70ActiveChannel, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(GTT70ActiveChannel), False))
        End If

        'all parameter values
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Restart")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Range")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Play Group")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Loop")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Fades")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Stop Group")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Pause")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Fade-In Time")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Volume")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Hold")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Fade-In Curve")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Panning")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Jump")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Fade-Out Time")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Varispeed")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Auto")
        Set_Single_Editscreen_2_Parameter(GTT70ActiveChannel, "Fade-Out Curve")

    End Sub
    ''' <summary>
    ''' Writes one parameter's current value from Preset_TempBuffer into its value label (9 to 25).
    ''' On/off options show a fixed marker character when set and "-" otherwise. An unknown
    ''' parameter name, or a curve name other than the four listed, leaves the label unchanged.
    ''' </summary>
    Public Sub Set_Single_Editscreen_2_Parameter(ByVal channel As Short, ByVal parameter As String)

        Select Case parameter
            Case "Restart"

                If Preset_TempBuffer.Restart(channel) = True Then
                    UpdateLabel(9, ChrW(55307))
                Else
                    UpdateLabel(9, "-")
                End If
            Case "Range"
                If Preset_TempBuffer.RangeEnabled(channel) = True Then
                    UpdateLabel(10, ChrW(55307))
                Else
                    UpdateLabel(10, "-")
                End If
            Case "Play Group"
                UpdateLabel(11, Preset_TempBuffer.PlayGroup(channel))
            Case "Loop"
                If Preset_TempBuffer.Looped(channel) = True Then
                    UpdateLabel(12, ChrW(55307))
                Else
                    UpdateLabel(12, "-")
                End If
            Case "Fades"
                If Preset_TempBuffer.FadesEnabled(channel) = True Then
                    UpdateLabel(13, ChrW(55307))
                Else
                    UpdateLabel(13, "-")
                End If
            Case "Stop Group"
                UpdateLabel(14, Preset_TempBuffer.StopGroup(channel))
            Case "Pause"
                If Preset_TempBuffer.Pause(channel) = True Then
                    UpdateLabel(15, ChrW(55307))
                Else
                    UpdateLabel(15, "-")
                End If
            Case "Fade-In Time"
                UpdateLabel(16, Preset_TempBuffer.FadeIn(channel))
            Case "Volume"
                ' A volume of −100 is shown as "inf."; any other value is shown as its number.
                If Preset_TempBuffer.Volume(channel) = -100 Then
                    UpdateLabel(17, "inf.")
                Else
                    UpdateLabel(17, Preset_TempBuffer.Volume(channel).ToString)
                End If
            Case "Hold"
                If Preset_TempBuffer.Hold(channel) = True Then
                    UpdateLabel(18, ChrW(55307))
                Else
                    UpdateLabel(18, "-")
                End If
            Case "Fade-In Curve"
                Select Case Preset_TempBuffer.FadeInCurve(channel)
                    Case "Linear"
                        UpdateLabel(19, "Lin.")
                    Case "Fast"
                        UpdateLabel(19, "Fast")
                    Case "Slow"
                        UpdateLabel(19, "Slow")
                    Case "Smooth"
                        UpdateLabel(19, "Smo.")
                End Select
            Case "Panning"
                Dim pan_int As Integer
                Dim pan As String
                ' The sign picks the side: −20 shows "L20", 15 shows "R15" and 0 shows "C".
                pan_int = Preset_TempBuffer.Pan(channel)
                pan = "C"
                If pan_int > 0 Then
                    pan = "R" & pan_int
                ElseIf pan_int < 0 Then
                    pan = "L" & -pan_int
                End If
                UpdateLabel(20, pan)
            Case "Jump"
                If Preset_TempBuffer.Jump(channel) = True Then
                    UpdateLabel(21, ChrW(55307))
                Else
                    UpdateLabel(21, "-")
                End If
            Case "Fade-Out Time"
                UpdateLabel(22, Preset_TempBuffer.FadeOut(channel))
            Case "Varispeed"
                UpdateLabel(23, Preset_TempBuffer.Varispeed(channel).ToString)
            Case "Auto"
                If Preset_TempBuffer.Auto(channel) = True Then
                    UpdateLabel(24, ChrW(55307))
                Else
                    UpdateLabel(24, "-")
                End If
            Case "Fade-Out Curve"
                Select Case Preset_TempBuffer.FadeOutCurve(channel)
                    Case "Linear"
                        UpdateLabel(25, "Lin.")
                    Case "Fast"
                        UpdateLabel(25, "Fast")
                    Case "Slow"
                        UpdateLabel(25, "Slow")
                    Case "Smooth"
                        UpdateLabel(25, "Smo.")
                End Select
        End Select

    End Sub

    ' ==============================================================
    ' ====             DRAW PRESET SECTION                     =====
    ' ==============================================================

    ' **********************************************************************************************
    ' * Subroutine: Draw_Preset_Section
    ' *
    ' * Draws all objects in the preset section. 
    ' * Used by Mainscreen_32 and Mainscreen_8
    ' *
    ' * 
    ' **********************************************************************************************
    Public Sub Draw_Preset_Section()

        ' Clears label buffers 101 to 103 and defines them again inside a 532 by 60 rounded
        ' outline: the previous preset on top, the current one in the middle with font 4, and the
        ' next one below.
        ClearSingleBuffer(4, 101)
        ClearSingleBuffer(4, 102)
        ClearSingleBuffer(4, 103)
        DrawRoundedRectangle(0, 0, 532, 60, 3)
        CreateLabel(101, 3, 0, 519, 18, 0, 0, 0, 0, 240, 240, 240)
        CreateLabel(102, 4, 16, 526, 24, 0, 0, 0, 4, 255, 255, 255)
        CreateLabel(103, 3, 40, 519, 18, 0, 0, 0, 0, 240, 240, 240)

    End Sub

    ' ==============================================================
    ' ====             DRAW PRESET NAMES                       =====
    ' ==============================================================

    ' **********************************************************************************************
    ' * Subroutine: Draw_Preset_Names
    ' *
    ' * Draws the preset names in the preset section.
    ' * Used by Mainscreen_32 and Mainscreen_8
    ' *
    ' * 
    ' **********************************************************************************************
    Public Sub Draw_Preset_Names()

        Dim numeric_pos As Integer
        Dim numeric_max As Integer
        Dim preset_name(3) As String
        Dim n As Integer


        ' The preset section is drawn in the main views alone, so the channel screen is skipped.
        If GTT70ActiveScreen > 2 Then Exit Sub

        For n = 1 To 3
            preset_name(n) = ""
        Next

        ' Names come from the main form's preset list. SelectedIndex counts from 0 and the shown
        ' numbers count from 1. With index 4 the labels read "4: " plus item 3, "5: " plus item 4
        ' and "6: " plus item 5. At the first or last item, the label of the missing neighbour is
        ' blanked.
        numeric_pos = My.Forms.MainForm.lstPresets.SelectedIndex
        numeric_max = My.Forms.MainForm.lstPresets.Items.Count
        If (numeric_pos - 1) >= 0 Then
            preset_name(1) = My.Forms.MainForm.lstPresets.Items(numeric_pos - 1).ToString
        End If
        preset_name(2) = My.Forms.MainForm.lstPresets.Items(numeric_pos).ToString
        If (numeric_pos + 1) < numeric_max Then
            preset_name(3) = My.Forms.MainForm.lstPresets.Items(numeric_pos + 1).ToString
        End If

        If preset_name(1) = "" Then
            UpdateLabel(101, "")
        Else
            UpdateLabel(101, numeric_pos & ": " & preset_name(1))
        End If

        SetCurrentFont(4)
        SetFontSize(0)
        UpdateLabel(102, numeric_pos + 1 & ": " & preset_name(2))

        If preset_name(3) = "" Then
            UpdateLabel(103, "")
        Else
            UpdateLabel(103, numeric_pos + 2 & ": " & preset_name(3))
        End If

    End Sub

    ' ==============================================================
    ' ====                   PROGRESSBARS                      =====
    ' ==============================================================

    ' **********************************************************************************************
    ' * Subroutine: Draw_Progressbar
    ' *
    ' * Draws the progressbar of a specific channel on the active screen,
    ' * so the user can see the progress of the channel during playback.
    ' *
    ' * Parameters:
    ' *  channel = Audio channel to be updated
    ' *  percent = Current playback position in percent for the audio channel
    ' * 
    ' **********************************************************************************************
    Public Sub Draw_Progressbar(ByVal channel As Short, ByVal percent As Short)

        ' The update is dropped during a rebuild or while a message shows. Otherwise it is routed
        ' by the active view, and each view routine ignores channels that are not on screen.
        If no_screen_updates = True Then Exit Sub

        Select Case GTT70ActiveScreen
            Case 1
                Draw_Progressbar_32(channel, percent)
            Case 2
                Draw_Progressbar_8(channel, percent)
            Case 3
                Draw_Progressbar_Channelscreen(channel, percent)
        End Select

    End Sub

    ' ==============================================================
    ' ====                   SMALL SUBS                        =====
    ' ==============================================================

    Public Sub Set_GPO()

        ' The backlight intensity preference picks which output is switched on. Outputs 1 to 6 are
        ' reset, then that one is set; 3 turns on output 3, and 0 leaves them all off.
        Dim tr3_backlight_intensity As Byte

        tr3_backlight_intensity = My.Forms.Preferences.updTR3BacklightIntensity.Value

        'set gpo
        ResetAllGPOs()
        If tr3_backlight_intensity = 0 Then Exit Sub
        SetSingleGPO(tr3_backlight_intensity, True)

    End Sub

    Public Sub Set_Input_Feedback()

        ' Maps the two checkboxes to the feedback type code sent to the device: both ticked gives
        ' 11, the beep box alone 9, the buzzer box alone 10, and neither gives 0 with zero
        ' frequencies.
        If My.Forms.Preferences.chkTR3TouchscreenBeep.Checked = True And My.Forms.Preferences.chkTR3TouchscreenBuzzer.Checked = True Then
            SetInputFeedback(11, 2000, 0)
        ElseIf My.Forms.Preferences.chkTR3TouchscreenBeep.Checked = True Then
            SetInputFeedback(9, 2000, 0)
        ElseIf My.Forms.Preferences.chkTR3TouchscreenBuzzer.Checked = True Then
            SetInputFeedback(10, 2000, 0)
        Else
            SetInputFeedback(0, 0, 0)
        End If

    End Sub


    ' **********************************************************************************************
    ' * Subroutine: Touchscreen_Calibration
    ' *
    ' * Starts calibration of the touchscreen of the TR-3 remote after the user confirms.
    ' * The calibration procedure is described in the TR-3 User Manual, and is done in the device.
    ' * This subroutine gets called by a button in the Preferences window.
    ' *
    ' * Parameters: 
    ' *  
    ' *        
    ' * 
    ' **********************************************************************************************
    Public Sub Touchscreen_Calibration()

        ' After confirmation, removal detection is switched off and the device starts its own
        ' calibration. The outcome arrives later through Touchscreen_Calibration_Result.
        Dim yesno As DialogResult
        'let the user confirm that he wants to start the calibration
        If UILanguage = "english" Then
            yesno = MessageBox.Show("Would you like to calibrate the TR-3 touchscreen?" & vbNewLine & "Press 'OK' to start the calibration process," & vbNewLine & "or press 'Cancel' to exit.", "Touchscreen Calibration", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        Else
            yesno = MessageBox.Show("Möchten Sie den TR-3 Touchscreen kalibirieren?" & vbNewLine & "Drücken Sie 'OK' um den Vorgang zu starten," & vbNewLine & "oder 'Abbrechen' um den Vorgang abzubrechen.", "Touchscreen Kalibrierung", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If
        If yesno = DialogResult.OK Then
            TR3RemovalDetection = False
            CalibrateTouchscreen()
        End If

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Touchscreen_Calibration_Result
    ' *
    ' * Reacts depending on the value of reply which is the result of calibrating the touschscreen.
    ' * This subroutine gets called from the HandleRemoteData subroutine in RS232Remotes.vb
    ' * when TR-3 is sending GET_CALIBRATION
    ' *
    ' * Parameters: reply = Byte 1 sent by TR-3
    ' *  
    ' *        
    ' * 
    ' **********************************************************************************************
    Public Sub Touchscreen_Calibration_Result(ByVal reply As Integer)

        ' Reply 1 means success and 12 means invalid; these are the same codes ShowErrorCodes
        ' lists for the calibrate command (0x1 and 0xC). Other replies do nothing and leave
        ' removal detection off.
        Dim msg1 As String = ""
        Dim msg1_GER As String = ""
        Dim yesno As DialogResult

        Select Case reply
            Case 1         'calibration successful
                msg1 = "Touchscreen calibration was successful!"
                msg1_GER = "Die Touchscreen Kalibrierung war erfolgreich!"
                'let the user know that the calibration was successful
                If UILanguage = "english" Then
                    yesno = MessageBox.Show(msg1, "Touchscreen Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    yesno = MessageBox.Show(msg1_GER, "Touchscreen Kalibrierung", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                ' The display is rebuilt from scratch with Init_Display, and TR3DetectedTimeout
                ' restarts from the current tick count before detection is allowed again.
                Init_Display()
                'reset tr3_init_wait_timeout
                TR3DetectedTimeout = My.Computer.Clock.TickCount
                'allow remote removal detection
                TR3RemovalDetection = True
            Case 12        'calibration invalid
                msg1 = "Touchscreen calibration invalid!" & vbNewLine & "Please try again."
                msg1_GER = "Die Touchscreen Kalibrierung war nicht erfolgreich!" & vbNewLine & "Bitte wiederholen Sie den Vorgang."
                'let the user know that the calibration was invalid
                If UILanguage = "english" Then
                    yesno = MessageBox.Show(msg1, "Touchscreen Calibration", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    yesno = MessageBox.Show(msg1_GER, "Touchscreen Kalibrierung", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
                'if the user wants to retry then start the calibration routine again
                'if the user does not want to retry then quit
                If yesno = DialogResult.Retry Then
                    CalibrateTouchscreen()
                ElseIf yesno = DialogResult.Cancel Then
                    Init_Display()
                    'reset tr3_init_wait_timeout
                    TR3DetectedTimeout = My.Computer.Clock.TickCount
                    'allow remote removal detection
                    TR3RemovalDetection = True
                End If
        End Select

    End Sub


    ' **********************************************************************************************
    ' * Subroutine: Firmware_Update
    ' *
    ' * Reprograms the TR-3 remote, using the user's computer
    ' * This subroutine gets called by a button in the Preferences window.
    ' *
    ' * Parameters: 
    ' *  
    ' *        
    ' * 
    ' **********************************************************************************************
    Public Sub Firmware_Update()
        Dim yesno As DialogResult
        Dim drive_found As Boolean = False
        Dim file_found As Boolean = False


        'check if remote is connected, 
        'if not then inform the user and exit the subroutine
        If My.Forms.MainForm.COMPort1.IsOpen = False Then
            ' Without an open port no command can reach the device, so the update stops here.
            If UILanguage = "english" Then
                MessageBox.Show("No TR-3 Remote Controller found!", "Remote Control Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Keine TR-3 Fernbedienung gefunden!", "Remote Control Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        'if remote is connected, start the firmware update process
        SetAutoplayPictures(False)

        If UILanguage = "english" Then
            yesno = MessageBox.Show("Current TR-3 firmware: " & Current_TR3_Firmware & vbNewLine & "Available TR-3 firmware: " & Needed_TR3_Firmware & vbNewLine & "Would you like to update the TR-3 firmware?" & vbNewLine & "Press 'OK' to start the process," & vbNewLine & "or press 'Cancel' to exit.", "TR-3 Firmware Update", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        Else
            yesno = MessageBox.Show("Aktuelle TR-3 Firmware: " & Current_TR3_Firmware & vbNewLine & "Benötigte TR-3 Firmware: " & Needed_TR3_Firmware & vbNewLine & "Möchten Sie die TR-3 Firmware aktualisieren?" & vbNewLine & "Drücken Sie 'OK' um den Vorgang zu starten," & vbNewLine & "oder 'Abbrechen' um den Vorgang abzubrechen.", "TR-3 Firmware Aktualisierung", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If

        ' The order matters. Detection is switched off first, and the mass-storage command is sent
        ' while the port is still open, because SendToCom drops everything once it is closed. Only
        ' then is the remote closed and the Preferences controls reset, with a one-second pause
        ' before the drive scan.
        If yesno = DialogResult.OK Then
            'if the user wants to update the firmware, continue the process.
            'pressing cancel will exit immediately.
            TR3RemovalDetection = False
            My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Entering Mass Storage Mode...", "Remote")
            EnterMassStorageMode()
            My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Closing Remote...", "Remote")
            Close_TR_Remote()
            'reset the checkbox since the commports were closed in sub EnterMassStorageMode
            My.Forms.Preferences.chkTREnabled.Checked = False
            My.Forms.Preferences.cmbTRController.Enabled = True
            Wait(1000)

        Else
            'abort the firmware update
            Exit Sub
        End If

        ' The device's storage is recognised by its volume label "TR-3 REMOTE". Reading
        ' VolumeLabel on a drive that is not ready throws an IOException, which the outer Try
        ' catches, so the scan moves on to the next drive.
        For Each drive As IO.DriveInfo In My.Computer.FileSystem.Drives
            Try
                My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Found drive " & drive.Name & drive.VolumeLabel, "Remote")
                If drive.VolumeLabel = "TR-3 REMOTE" Then
                    drive_found = True

                    Try
                        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Copying firmware file to TR-3...", "Remote")
                        IO.File.Copy(IO.Path.Combine(Main.ApplicationPath, "TR-3 Firmware", "upgrade.bin"), IO.Path.Combine(drive.Name, "Upgrade", "upgrade.bin"), True)
                        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Checking if firmware file was copied...", "Remote")
                        If IO.File.Exists(IO.Path.Combine(drive.Name, "Upgrade", "upgrade.bin")) = True Then
                            file_found = True
                            My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Firmware file was successfully copied to TR-3!", "Remote")
                        Else
                            file_found = False
                            My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Firmware file was not copied to TR-3!", "Remote")
                        End If
                        Exit For
                    Catch ex As Exception
                    End Try
                End If
            Catch exc As System.IO.IOException
            End Try
        Next

        ' Outcomes are reported in order: storage not found, copy failed, or success with the
        ' steps the user must take to finish the install.
        If drive_found = False Then
            If UILanguage = "english" Then
                MessageBox.Show("Firmware update not successful," & vbNewLine & "because the TR-3 storage was not found!", "Drive Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Die Firmware Aktualisierung war nicht erfolgreich," & vbNewLine & "weil das TR-3 Speichermedium nicht gefunden wurde!", "Laufwerksfehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        If file_found = False Then
            If UILanguage = "english" Then
                MessageBox.Show("Firmware update not successful," & vbNewLine & "because the update file could not be copied!", "Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Die Firmware Aktualisierung war nicht erfolgreich," & vbNewLine & "weil die Update Datei nicht kopiert werden konnte!", "Kopierfehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        If file_found = True Then
            If UILanguage = "english" Then
                MessageBox.Show("Firmware upload to TR-3 successful." & vbNewLine & "Please carry out the following steps now:" & vbNewLine & "1. Power off TR-3 Remote." & vbNewLine & "2. Power on TR-3 Remote." & vbNewLine & "3. Wait until the firmware installation is finished" & vbNewLine & "and the device has rebooted itself. " & vbNewLine & "4. Activate TR-3 Remote in Preferences.", "Firmware Update", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Der Übertragung der Firmware war erfolgreich." & vbNewLine & "Führen Sie jetzt die folgende Schritte durch:" & vbNewLine & "1. Schalten Sie die TR-3 Remote jetzt ab." & vbNewLine & "2. Schalten Sie die TR-3 Remote wieder an." & vbNewLine & "3. Warten Sie bis das Firmware Installation des Gerätes" & vbNewLine & "beendet wurde und das Gerät von selbst neu gestartet ist." & vbNewLine & "4. Aktivieren Sie die TR-3 Remote in den Einstellungen.", "Firmware Update", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Check_Firmware_Version
    ' *
    ' * Checks if the firmware version installed in the TR-3 is the most up-to-date firmware.
    ' * This subroutine gets called by from the HandleRemoteData() subroutine in RS232Remotes.vb
    ' * when TR-3 is sending GET_PROTOCOL_REVISION
    ' *
    ' * Parameters: 
    ' *  
    ' *        
    ' * 
    ' **********************************************************************************************
    Public Sub Check_Firmware_Version()

        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Comparing Firmware Versions...", "Remote")
        ' Any difference in the version text raises the warning, including a device version newer
        ' than Needed_TR3_Firmware.
        If Current_TR3_Firmware <> Needed_TR3_Firmware Then
            My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Firmware Version in TR-3 is not up to date!", "Remote")
            If UILanguage = "english" Then
                MessageBox.Show("Your TR-3 Remote is not using the most current firmware!" & vbNewLine & "Current firmware in your TR-3: " & Current_TR3_Firmware & vbNewLine & "New TR-3 firmware available: " & Needed_TR3_Firmware & vbNewLine & "The remote controller may not work propely!" & vbNewLine & "Please go to 'Preferences/TR-Remotes'" & vbNewLine & "and update the firmware!", "TR-3 Firmware Update Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Ihre TR-3 Remote benutzt nicht die aktuellste Firmware!" & vbNewLine & "Aktuelle Firmware in Ihrer TR-3: " & Current_TR3_Firmware & vbNewLine & "Neue TR-3 Firmware verfügbar: " & Needed_TR3_Firmware & vbNewLine & "Die Remote wird evtl. nicht korrekt funktionieren!" & vbNewLine & "Bitte öffnen Sie 'Einstellungen/TR-Remotes'" & vbNewLine & "und aktualisieren Sie die Firmware!", "TR-3 Firmware Update Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Define_Message_Labels
    ' *
    ' * Creates the labels needed for user interface messages on the TR-3 display
    ' * This routine gets called upon initialization of the TR-3.
    ' *
    ' * Parameters:
    ' *  
    ' * 
    ' **********************************************************************************************
    Public Sub Define_Message_Labels()

        ' Five message lines, labels 251 to 255, each 30 high and stacked 30 apart from 10 pixels
        ' inside the box. With the box at 200,150 they start at y 160, 190, 220, 250 and 280, each
        ' 380 wide at x 210.
        CreateLabel(251, msgbox_x + 10, msgbox_y + 10, msgbox_width - 20, 30, 0, 2, 2, 1, 255, 255, 255)
        CreateLabel(252, msgbox_x + 10, msgbox_y + 40, msgbox_width - 20, 30, 0, 2, 2, 1, 255, 255, 255)
        CreateLabel(253, msgbox_x + 10, msgbox_y + 70, msgbox_width - 20, 30, 0, 2, 2, 1, 255, 255, 255)
        CreateLabel(254, msgbox_x + 10, msgbox_y + 100, msgbox_width - 20, 30, 0, 2, 2, 1, 255, 255, 255)
        CreateLabel(255, msgbox_x + 10, msgbox_y + 130, msgbox_width - 20, 30, 0, 2, 2, 1, 255, 255, 255)

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Show_Message
    ' *
    ' * Shows the message on the TR-3's screen for error or information:
    ' *
    ' * Parameters:
    ' *  Msg1-5         - Message Contents
    ' *  displaytime    - Delay sent to the display after showing the message. If 0 then no delay.
    ' *  clearmessage   - Clear the message afterwards (True) or keep it on screen (False)
    ' **********************************************************************************************
    Public Sub Show_Message(ByVal Msg1 As String,
                            ByVal Msg2 As String,
                            ByVal Msg3 As String,
                            ByVal Msg4 As String,
                            ByVal Msg5 As String,
                            ByVal displaytime As Short,
                            ByVal clearmessage As Boolean)

        ' Updates stay blocked until Clear_Message runs, so playback redraws cannot paint over the
        ' box.
        no_screen_updates = True

        ' The screen area under the box is saved into bitmap buffer 255 first; Clear_Message puts
        ' it back by displaying that buffer at the same point. Buffer 255 is separate from the
        ' button slots 1 to 8.
        CopyScreenRectangle(255, msgbox_x, msgbox_y, msgbox_width, msgbox_height)

        'draw the message window
        SetDrawingColour(255, 255, 255)
        ' A white rectangle with a black one inset by 2 pixels on each side leaves a 2-pixel white
        ' frame.
        DrawFilledRectangle(msgbox_x, msgbox_y, msgbox_width, msgbox_height)
        SetDrawingColour(0, 0, 0)
        DrawFilledRectangle(msgbox_x + 2, msgbox_y + 2, msgbox_width - 4, msgbox_height - 4)


        UpdateLabel(251, Msg1)
        UpdateLabel(252, Msg2)
        UpdateLabel(253, Msg3)
        UpdateLabel(254, Msg4)
        UpdateLabel(255, Msg5)

        ' This method just sends the delay command to the device; it does not itself wait.
        If displaytime > 0 Then Delay(displaytime)
        If clearmessage = True Then
            Clear_Message()
        Else

        End If

    End Sub

    ' **********************************************************************************************
    ' * Subroutine: Clear_Message
    ' *
    ' * Clears a user message on the TR-3's screen
    ' *
    ' * Parameters:
    ' *  
    ' * 
    ' **********************************************************************************************
    Public Sub Clear_Message()

        ' Puts back the screen area saved by Show_Message and lets screen updates through again.
        DisplayBitmap(255, msgbox_x, msgbox_y)
        no_screen_updates = False

    End Sub

    ' ==============================================================
    ' ====                  DRAW BACKGROUND                   =====
    ' ==============================================================

    Private Sub Draw_Screen_32()
        ' Outlines 16 rows on each side: top 64, step 22, until past 394 (64 + 15·22 = 394, so 16
        ' rows). Name boxes are 314 wide at x 21 and 423, and time boxes 62 wide at 336 and 738.
        ' DoEvents between the passes lets the window handle messages during the long serial
        ' output.
        Dim top_pos As Short

        top_pos = 64
        Do
            'channel name rectangles left side
            DrawRectangle(21, top_pos, 314, 20)
            top_pos = top_pos + 22
        Loop Until top_pos > 394

        Application.DoEvents()

        top_pos = 64
        Do
            'channel time rectangles left side
            DrawRectangle(336, top_pos, 62, 20)
            top_pos = top_pos + 22
        Loop Until top_pos > 394

        Application.DoEvents()

        top_pos = 64
        Do
            'channel name rectangles right side
            DrawRectangle(423, top_pos, 314, 20)
            top_pos = top_pos + 22
        Loop Until top_pos > 394

        Application.DoEvents()

        top_pos = 64
        Do
            'channel time rectangles right side
            DrawRectangle(738, top_pos, 62, 20)
            top_pos = top_pos + 22
        Loop Until top_pos > 394

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Eight rows from y 66 in steps of 44 (66 + 7·44 = 374): a 642-wide name box at x 42 and a
    ''' 114-wide time box at 686.
    ''' </summary>
    Private Sub Draw_Screen_8()
        Dim top_pos As Short

        top_pos = 66
        Do
            'channel name rectangle
            DrawRectangle(42, top_pos, 642, 40)
            top_pos = top_pos + 44
        Loop Until top_pos > 374

        Application.DoEvents()

        top_pos = 66
        Do
            'channel time rectangle
            DrawRectangle(686, top_pos, 114, 40)
            top_pos = top_pos + 44
        Loop Until top_pos > 374

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Draws the button bitmaps and captions for the current screen, at positions matching the
    ''' touch zones in Touch_Coordinate_Regions. The two main views share one set; the two edit
    ''' pages differ in the bottom row.
    ''' </summary>
    Private Sub Draw_Touchbuttons()

        Select Case GTT70ActiveScreen
            Case 1, 2
                'set font and text metrics
                SetCurrentFont(3)
                SetFontSize(20)
                SetTextColor(255, 255, 255)
                'top buttons for preset down and up
                DisplayBitmap(1, 536, 0)
                SetTextInsertionPoint(555, 0)
                PrintUnicodeText("Preset -")
                DisplayBitmap(1, 670, 0)
                SetTextInsertionPoint(687, 0)
                PrintUnicodeText("Preset +")
                'bottom buttons with labels for stop all, channel, view, options, page down and page up
                DisplayBitmap(1, 0, 420)
                SetTextInsertionPoint(20, 420)
                PrintUnicodeText("Stop All")
                DisplayBitmap(1, 134, 420)
                SetTextInsertionPoint(152, 420)
                PrintUnicodeText("Channel")
                DisplayBitmap(1, 268, 420)
                SetTextInsertionPoint(303, 420)
                PrintUnicodeText("View")
                DisplayBitmap(1, 402, 420)
                SetTextInsertionPoint(422, 420)
                PrintUnicodeText("Options")
                DisplayBitmap(1, 536, 420)
                SetTextInsertionPoint(566, 420)
                PrintUnicodeText("Page -")
                DisplayBitmap(1, 670, 420)
                SetTextInsertionPoint(697, 420)
                PrintUnicodeText("Page +")
            Case 3
                Select Case GTT70ActiveEditPage
                    Case 1
                        'set font and text metrics
                        'top buttons for channel down and up
                        SetCurrentFont(3)
                        SetFontSize(20)
                        SetTextColor(255, 255, 255)
                        DisplayBitmap(1, 536, 0)
                        SetTextInsertionPoint(543, 0)
                        PrintUnicodeText("Channel -")
                        DisplayBitmap(1, 670, 0)
                        SetTextInsertionPoint(677, 0)
                        PrintUnicodeText("Channel +")
                        'bottom buttons with labels for exit preview options page down and page up
                        DisplayBitmap(1, 0, 420)
                        SetTextInsertionPoint(45, 420)
                        PrintUnicodeText("Exit")
                        DisplayBitmap(1, 134, 420)
                        SetTextInsertionPoint(154, 420)
                        PrintUnicodeText("Preview")
                        ' The fourth bottom button gets no caption. The third is left to
                        ' Draw_Cue_Button, which Update_Editscreen_1_Parameters calls.
                        DisplayBitmap(1, 402, 420)
                        DisplayBitmap(1, 536, 420)
                        SetTextInsertionPoint(565, 420)
                        PrintUnicodeText("Page -")
                        DisplayBitmap(1, 670, 420)
                        SetTextInsertionPoint(696, 420)
                        PrintUnicodeText("Page +")
                    Case 2
                        'set font and text metrics
                        'top buttons for channel down and up
                        SetCurrentFont(3)
                        SetFontSize(20)
                        SetTextColor(255, 255, 255)
                        DisplayBitmap(1, 536, 0)
                        SetTextInsertionPoint(543, 0)
                        PrintUnicodeText("Channel -")
                        DisplayBitmap(1, 670, 0)
                        SetTextInsertionPoint(677, 0)
                        PrintUnicodeText("Channel +")
                        'bottom buttons with labels for exit value down value up page down and page up
                        DisplayBitmap(1, 0, 420)
                        SetTextInsertionPoint(45, 420)
                        PrintUnicodeText("Exit")
                        ' The second bottom button is drawn without a caption.
                        DisplayBitmap(1, 134, 420)
                        DisplayBitmap(1, 268, 420)
                        SetTextInsertionPoint(293, 420)
                        PrintUnicodeText("Value -")
                        DisplayBitmap(1, 402, 420)
                        SetTextInsertionPoint(424, 420)
                        PrintUnicodeText("Value +")
                        DisplayBitmap(1, 536, 420)
                        SetTextInsertionPoint(565, 420)
                        PrintUnicodeText("Page -")
                        DisplayBitmap(1, 670, 420)
                        SetTextInsertionPoint(696, 420)
                        PrintUnicodeText("Page +")
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Draws one button bitmap with its caption in the given colour, font and size. It is used for
    ''' the Preview button, whose bitmap slot changes with preview mode.
    ''' </summary>
    Private Sub Draw_Color_Button(ByVal buttontype As Byte, ByVal x_pos As Short, ByVal y_pos As Short, _
                                  ByVal text As String, ByVal text_x As Short, ByVal text_y As Short, _
                                  ByVal R As Byte, ByVal G As Byte, ByVal B As Byte, _
                                  Optional ByVal fontsize As Byte = 20, Optional ByVal fonttype As Byte = 3)

        'set text metrics
        SetCurrentFont(fonttype)
        SetFontSize(fontsize)
        SetTextColor(R, G, B)
        DisplayBitmap(buttontype, x_pos, y_pos)
        SetTextInsertionPoint(text_x, text_y)
        PrintUnicodeText(text)

    End Sub

    ''' <summary>
    ''' Reprints the captions of the buttons refused in preview mode over the bitmaps already on
    ''' screen, white when enabled and grey when not. It covers Channel − and +, Exit, Cue, Page −
    ''' and +, and the two jump icons, matching the buttons Channelscreen_1_Functions refuses in
    ''' preview.
    ''' </summary>
    Private Sub Draw_Buttons_For_Preview_Mode(ByVal enabled As Boolean)

        'redraws the button labels
        'gray font if preview is active
        'white font if preview is not active

        SetCurrentFont(3)
        SetFontSize(20)
        If enabled = True Then
            SetTextColor(255, 255, 255)
        Else
            SetTextColor(150, 150, 150)
        End If
        SetTextInsertionPoint(543, 0)
        PrintUnicodeText("Channel -")
        SetTextInsertionPoint(677, 0)
        PrintUnicodeText("Channel +")
        'bottom buttons with labels
        SetTextInsertionPoint(45, 420)
        PrintUnicodeText("Exit")

        Draw_Cue_Button(GTT70ActiveChannel, enabled)

        SetTextInsertionPoint(565, 420)
        PrintUnicodeText("Page -")
        SetTextInsertionPoint(696, 420)
        PrintUnicodeText("Page +")

        'jump icons of the favorite keys
        SetCurrentFont(5)
        SetFontSize(20)
        If enabled = True Then
            SetTextColor(255, 255, 255)
        Else
            SetTextColor(150, 150, 150)
        End If

        ' Sixth and seventh favourite icons, at the same points Draw_Editscreen_1 used.
        SetTextInsertionPoint(585, 302)
        PrintUnicodeText("9")
        SetTextInsertionPoint(687, 302)
        PrintUnicodeText(":")
    End Sub

    ' ==============================================================
    ' ====              CHANNEL NAMES AND NUMBERS             =====
    ' ==============================================================

    ' **********************************************************************************************
    ' * Subroutine: Draw_Channel_Name
    ' *
    ' * Draws the name of an audio channel on the touchscreen
    ' *
    ' * Parameters:
    ' *  channel  - Audio channel to be updated
    ' *  name     - New name of the audio channel
    ' *
    ' **********************************************************************************************
    Public Sub Draw_Channel_Name(ByVal channel As Short, ByVal name As String)

        ' Routes a name update to the active view; the view routines skip channels that are not
        ' shown.
        Select Case GTT70ActiveScreen
            Case 1
                Draw_Channel_Name_32(channel, name)
            Case 2
                Draw_Channel_Name_8(channel, name)
            Case 3
                Draw_Channel_Name_Editscreen(channel, name)
        End Select


    End Sub

    ''' <summary>
    ''' In the 32-channel view, page 1 shows channels 1 to 32 on name labels 1 to 32, and page 2
    ''' shows channels 33 to 64 on labels 1 to 32; channel 40 goes to label 8.
    ''' </summary>
    Private Sub Draw_Channel_Name_32(ByVal channel As Short, ByVal name As String)

        'set text metrics
        SetCurrentFont(2)
        SetFontSize(4)

        Select Case GTT70ActiveChannelPage
            Case 1
                If channel > 32 Then Exit Sub
                ' Caption channels show the bare name, without play or stop group prefixes.
                If Preset_TempBuffer.IsCaption(channel) = False Then name = AddPSGroupsToName(channel, name)
                UpdateLabel(channel, name)
            Case 2
                If channel < 33 Then Exit Sub
                If Preset_TempBuffer.IsCaption(channel) = False Then name = AddPSGroupsToName(channel, name)
                UpdateLabel(channel - 32, name)
        End Select

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Page p shows channels 8(p−1)+1 to 8p on name labels 1 to 8. On page 3, channel 20 goes to
    ''' label 20 − 16 = 4.
    ''' </summary>
    Private Sub Draw_Channel_Name_8(ByVal channel As Short, ByVal name As String)

        Dim first_channel As Short = 0

        'set text metrics
        SetCurrentFont(3)
        SetFontSize(16)

        first_channel = (GTT70ActiveChannelPage - 1) * 8
        If channel < first_channel + 1 Or channel > first_channel + 8 Then Exit Sub
        If Preset_TempBuffer.IsCaption(channel) = False Then name = AddPSGroupsToName(channel, name)
        UpdateLabel(channel - first_channel, name)

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The channel screen shows the name of the active channel alone, in label 1.
    ''' </summary>
    Private Sub Draw_Channel_Name_Editscreen(ByVal channel As Short, ByVal name As String)

        If channel = GTT70ActiveChannel Then
            If Preset_TempBuffer.IsCaption(channel) = False Then name = AddPSGroupsToName(channel, name)
            UpdateLabel(1, name)
        End If

    End Sub

    ''' <summary>
    ''' Adds play and stop groups in front of the name, where "-" means none. Groups 3 and 2 give
    ''' "P3|S2: name", play group 3 alone gives "P3: name", stop group 2 alone gives "S2: name", and
    ''' with neither the name is unchanged.
    ''' </summary>
    Private Function AddPSGroupsToName(ByVal channel As Short, ByVal name As String) As String

        AddPSGroupsToName = name

        If Preset_TempBuffer.PlayGroup(channel) <> "-" And Preset_TempBuffer.StopGroup(channel) <> "-" Then
            AddPSGroupsToName = "P" & Preset_TempBuffer.PlayGroup(channel) & "|S" & Preset_TempBuffer.StopGroup(channel) & ": " & name
        Else
            If Preset_TempBuffer.PlayGroup(channel) <> "-" Then
                AddPSGroupsToName = "P" & Preset_TempBuffer.PlayGroup(channel) & ": " & name
            End If
            If Preset_TempBuffer.StopGroup(channel) <> "-" Then
                AddPSGroupsToName = "S" & Preset_TempBuffer.StopGroup(channel) & ": " & name
            End If
        End If

    End Function

    ''' <summary>
    ''' Routes a time string to the active view; it is dropped during rebuilds and while a message
    ''' shows.
    ''' </summary>
    Public Sub Draw_Channel_Time(ByVal channel As Short, ByVal time As String)

        If no_screen_updates = True Then Exit Sub

        Select Case GTT70ActiveScreen
            Case 1
                Draw_Channel_Time_32(channel, time)
            Case 2
                Draw_Channel_Time_8(channel, time)
            Case 3
                Draw_Channel_Time_Channelscreen(channel)
        End Select

    End Sub

    ''' <summary>
    ''' A leading "00:" hour field is cut off, so "00:03:15" shows as "03:15". Time labels are 33 to
    ''' 64: page 1 uses channel + 32 and page 2 the channel number itself, so channel 5 goes to
    ''' label 37 and channel 40 to label 40.
    ''' </summary>
    Private Sub Draw_Channel_Time_32(ByVal channel As Short, ByVal time As String)

        'set text metrics
        SetCurrentFont(2)
        SetFontSize(4)
        If time.StartsWith("00:") Then time = time.Remove(0, 3)

        Select Case GTT70ActiveChannelPage
            Case 1
                If channel > 32 Then Exit Sub
                UpdateLabel(channel + 32, time)
            Case 2
                If channel < 33 Then Exit Sub
                UpdateLabel(channel, time)
        End Select

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Time labels are 9 to 16 in this view. On page 3, channel 20 goes to label 20 − 16 + 8 = 12.
    ''' </summary>
    Private Sub Draw_Channel_Time_8(ByVal channel As Short, ByVal time As String)

        Dim first_channel As Short = 0

        'set text metrics
        SetCurrentFont(3)
        SetFontSize(16)

        first_channel = (GTT70ActiveChannelPage - 1) * 8
        If channel < first_channel + 1 Or channel > first_channel + 8 Then Exit Sub
        If time.StartsWith("00:") Then time = time.Remove(0, 3)
        UpdateLabel(channel - first_channel + 8, time)

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The time argument is not used here; position and countdown are read afresh from the audio
    ''' engine. In preview mode channel 0 is shown; otherwise the active channel is shown, and on
    ''' page 1 alone.
    ''' </summary>
    Private Sub Draw_Channel_Time_Channelscreen(ByVal channel As Short)

        If GTT70PreviewMode = True Then
            If channel = 0 Then
                UpdateLabel(2, ADJS_GetPlaybackPositionString(0, True, False))
                UpdateLabel(3, ADJS_GetPlaybackCountdownString(0, True, False))
            End If
        Else
            If channel = GTT70ActiveChannel And GTT70ActiveEditPage = 1 Then
                UpdateLabel(2, ADJS_GetPlaybackPositionString(channel, True, False))
                UpdateLabel(3, ADJS_GetPlaybackCountdownString(channel, True, False))
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws the coloured number box at the left of a row. Rows 1 to 16 are at x 0 and rows 17 to
    ''' 32 at x 402; the box top is 42 + 22·row, so row 1 sits at 64, matching the frames. White
    ''' boxes get black text; any other colour gets white text.
    ''' </summary>
    Private Sub Draw_Channel_Number_32(ByVal channel As Short, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        Dim left_pos, top_pos As Short

        left_pos = 0
        top_pos = 50

        Select Case GTT70ActiveChannelPage
            Case 1

                If channel > 32 Then Exit Sub
                'set text metrics
                SetCurrentFont(2)
                SetFontSize(4)
                SetDrawingColour(R, G, B)
                If R = 255 And G = 255 And B = 255 Then
                    SetTextColor(0, 0, 0)
                Else
                    SetTextColor(255, 255, 255)
                End If

                Select Case channel
                    Case 1 To 16
                        left_pos = 0
                        DrawFilledRectangle(left_pos, 42 + (22 * channel), 20, 20)
                        If channel < 10 Then
                            SetTextInsertionPoint(6, top_pos + (22 * channel))
                        Else
                            SetTextInsertionPoint(2, top_pos + (22 * channel))
                        End If
                    Case 17 To 32
                        left_pos = 402
                        DrawFilledRectangle(left_pos, 42 + (22 * (channel - 16)), 20, 20)
                        SetTextInsertionPoint(404, top_pos + (22 * (channel - 16)))
                End Select
            Case 2

                If channel < 33 Then Exit Sub

                'set text metrics
                SetCurrentFont(2)
                SetFontSize(4)

                SetDrawingColour(R, G, B)
                If R = 255 And G = 255 And B = 255 Then
                    SetTextColor(0, 0, 0)
                Else
                    SetTextColor(255, 255, 255)
                End If

                Select Case channel
                    Case 33 To 48
                        left_pos = 0
                        DrawFilledRectangle(left_pos, 42 + (22 * (channel - 32)), 20, 20)
                        SetTextInsertionPoint(2, top_pos + (22 * (channel - 32)))
                    Case 49 To 64
                        left_pos = 402
                        DrawFilledRectangle(left_pos, 42 + (22 * (channel - 48)), 20, 20)
                        SetTextInsertionPoint(404, top_pos + (22 * (channel - 48)))
                End Select
        End Select

        PrintUnicodeText(channel.ToString)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Number box 40 by 40 at x 0, with its top at 22 + 44·row, so row 1 sits at 66 as in
    ''' Draw_Screen_8. Single-digit numbers are indented further to centre them.
    ''' </summary>
    Private Sub Draw_Channel_Number_8(ByVal channel As Short, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        Dim first_channel As Short = 0

        first_channel = (GTT70ActiveChannelPage - 1) * 8
        If channel < first_channel + 1 Or channel > first_channel + 8 Then Exit Sub

        'set text metrics
        SetCurrentFont(3)
        SetFontSize(16)
        SetDrawingColour(R, G, B)
        If R = 255 And G = 255 And B = 255 Then
            SetTextColor(0, 0, 0)
        Else
            SetTextColor(255, 255, 255)
        End If
        DrawFilledRectangle(0, 22 + (44 * (channel - first_channel)), 40, 40)
        If channel < 10 Then
            SetTextInsertionPoint(12, 21 + (44 * (channel - first_channel)))
        Else
            SetTextInsertionPoint(4, 21 + (44 * (channel - first_channel)))
        End If
        PrintUnicodeText(channel.ToString)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Repaints the 50 by 60 number box on page 1, for the active channel alone, with the same
    ''' white-box and black-text rule.
    ''' </summary>
    Private Sub Draw_Channel_Number_Channelscreen(ByVal channel As Short, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        If channel = GTT70ActiveChannel And GTT70ActiveEditPage = 1 Then
            'set text metrics
            SetCurrentFont(3)
            SetFontSize(20)
            SetDrawingColour(R, G, B)
            If R = 255 And G = 255 And B = 255 Then
                SetTextColor(0, 0, 0)
            Else
                SetTextColor(255, 255, 255)
            End If
            DrawFilledRectangle(0, 0, 50, 60)
            If channel < 10 Then
                SetTextInsertionPoint(18, 2)
            Else
                SetTextInsertionPoint(10, 2)
            End If
            PrintUnicodeText(channel.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Redraws numbers, names and times for the channels of the current page, between
    ''' Enable_Manual_Update(True) and (False). In the 32-channel view, Manual_Update is also sent
    ''' after channel 16 or 48, halfway down the page, as well as at the end.
    ''' </summary>
    Public Sub Draw_All_Channels(ByVal include_numbers As Boolean, ByVal include_names As Boolean, ByVal include_times As Boolean)

        Dim firstchannel As Short = 1
        Dim lastchannel As Short = 1
        Dim name As String = ""

        Enable_Manual_Update(True)

        'draw channel name, channel time
        Select Case GTT70ActiveScreen
            Case 1
                Select Case GTT70ActiveChannelPage
                    Case 1
                        firstchannel = 1
                        lastchannel = 32
                    Case 2
                        firstchannel = 33
                        lastchannel = 64
                End Select
            ' An 8-channel page p covers 8(p−1)+1 to 8p, so page 3 is channels 17 to 24. On the
            ' channel screen the defaults of 1 to 1 are kept, so channel 1 alone passes through
            ' the dispatchers, which ignore it unless it is the active channel.
            Case 2
                firstchannel = ((GTT70ActiveChannelPage - 1) * 8) + 1
                lastchannel = (GTT70ActiveChannelPage - 1) * 8 + 8
        End Select

        For n As Short = firstchannel To lastchannel

            If include_numbers = True Then Draw_Channel_Number(n, 255, 255, 255)
            If include_names = True Then
                ' The name comes from the first source that applies: info text (when enabled and
                ' not empty, with line breaks turned into spaces), then the current file-list path
                ' of a caption channel, then the loaded file name.
                If My.Forms.Preferences.chkTR3UseInfoFieldText.Checked = True And Preset_TempBuffer.Info(n) <> "" Then
                    name = Preset_TempBuffer.Info(n).Replace(vbCrLf, " ")
                    Draw_Channel_Name(n, name)
                Else
                    If Preset_TempBuffer.IsCaption(n) = True Then
                        Draw_Channel_Name(n, Preset_TempBuffer.ChannelFileList_FilePath(n, Preset_TempBuffer.PathlistIndex(n)))
                    Else
                        Draw_Channel_Name(n, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(n), False))
                    End If
                End If
            End If
            If include_times = True Then
                ' A playing channel shows its countdown or elapsed time, as chosen in Preferences.
                ' A loaded but idle channel shows its length with an empty bar. An empty channel
                ' shows "00:00:00", which the list views cut to "00:00".
                If ADJS_SoundIsLoaded(n) = True Then
                    If ADJS_ChannelIsPlaying(n) = True Then
                        If My.Forms.Preferences.chkTR3ShowCountdown.Checked = True Then
                            Draw_Channel_Time(n, ADJS_GetPlaybackCountdownString(n, True, False))
                        Else
                            Draw_Channel_Time(n, ADJS_GetPlaybackPositionString(n, True, False))
                        End If
                    Else
                        Draw_Channel_Time(n, ADJS_GetSoundLengthString(n))
                        Draw_Progressbar(n, 0)
                    End If
                Else
                    Draw_Channel_Time(n, "00:00:00")
                End If
            End If

            If GTT70ActiveScreen = 1 Then
                If n = 16 Then Manual_Update()
                If n = 48 Then Manual_Update()
            End If
        Next

        Manual_Update()
        Enable_Manual_Update(False)

    End Sub

    ''' <summary>
    ''' Loops over channels 1 to 64; the view routines skip those not on the current page.
    ''' </summary>
    Public Sub Draw_All_Channel_Numbers(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        For n As Short = 1 To 64
            Draw_Channel_Number(n, R, G, B)
        Next

    End Sub

    ''' <summary>
    ''' Dropped during rebuilds and while a message shows; otherwise routed by the active view.
    ''' </summary>
    Public Sub Draw_Channel_Number(ByVal channel As Short, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        If no_screen_updates = True Then Exit Sub

        Select Case GTT70ActiveScreen
            Case 1
                Draw_Channel_Number_32(channel, R, G, B)
            Case 2
                Draw_Channel_Number_8(channel, R, G, B)
            Case 3
                Draw_Channel_Number_Channelscreen(channel, R, G, B)
        End Select

    End Sub

    ' ==============================================================
    ' ====              PROGRESSBARS                          =====
    ' ==============================================================

    Private Sub Draw_Progressbar_32(ByVal channel As Short, ByVal percent As Short)

        ' Bar graphs share the name-label numbering, 1 to 32 on either page, so channel 40 on page
        ' 2 uses bar 8.
        Select Case GTT70ActiveChannelPage
            Case 1
                If channel > 32 Then Exit Sub
                UpdateBarGraphValue(channel, percent)
            Case 2
                If channel < 33 Then Exit Sub
                UpdateBarGraphValue(channel - 32, percent)
        End Select

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The bar index is the row on the page, 1 to 8.
    ''' </summary>
    Private Sub Draw_Progressbar_8(ByVal channel As Short, ByVal percent As Short)

        Dim first_channel As Short = 0

        first_channel = (GTT70ActiveChannelPage - 1) * 8
        If channel < first_channel + 1 Or channel > first_channel + 8 Then Exit Sub
        UpdateBarGraphValue(channel - first_channel, percent)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The channel screen has bar graph 0 alone. It follows channel 0 in preview mode and otherwise
    ''' the active channel on page 1.
    ''' </summary>
    Private Sub Draw_Progressbar_Channelscreen(ByVal channel As Short, ByVal percent As Short)

        If GTT70PreviewMode = True Then
            If channel = 0 Then
                UpdateBarGraphValue(0, percent)
            End If
        Else
            If channel = GTT70ActiveChannel And GTT70ActiveEditPage = 1 Then
                UpdateBarGraphValue(0, percent)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears label buffers 1 to 32, then defines 16 name labels per side, 310 wide and 20 high,
    ''' from y 63 in steps of 22, at x 24 and 426, using font 2.
    ''' </summary>
    Private Sub Create_Name_Labels_32()

        Dim top_pos As Short = 63
        Dim n As Byte

        For n = 1 To 32
            ClearSingleBuffer(4, n)
        Next

        'create labels
        For n = 1 To 16
            'create 16 labels for left side
            CreateLabel(n, 24, top_pos, 310, 20, 0, 0, 0, 2, 255, 255, 255)
            top_pos = top_pos + 22
        Next

        top_pos = 63
        For n = 17 To 32
            'create 16 labels for right side
            CreateLabel(n, 426, top_pos, 310, 20, 0, 0, 0, 2, 255, 255, 255)
            top_pos = top_pos + 22
        Next

    End Sub

    ''' <summary>
    ''' Eight name labels, 643 by 40, from y 67 in steps of 44, using font 3.
    ''' </summary>
    Private Sub Create_Name_Labels_8()

        Dim top_pos As Short = 67
        Dim n As Byte

        For n = 1 To 8
            ClearSingleBuffer(4, n)
        Next

        For n = 1 To 8
            CreateLabel(n, 40, top_pos, 643, 40, 0, 1, 0, 3, 255, 255, 255)
            top_pos = top_pos + 44
        Next


    End Sub

    ''' <summary>
    ''' Time labels 33 to 48 on the left (x 336) and 49 to 64 on the right (x 738), each 63 by 20
    ''' and centred horizontally.
    ''' </summary>
    Private Sub Create_Time_Labels_32()
        Dim top_pos As Short = 63
        Dim n As Byte

        For n = 33 To 64
            ClearSingleBuffer(4, n)
        Next

        For n = 33 To 48
            'create 63 x 20 labels for left side
            CreateLabel(n, 336, top_pos, 63, 20, 0, 0, 2, 2, 255, 255, 255)
            top_pos = top_pos + 22
        Next

        top_pos = 63
        For n = 49 To 64
            'create 63 x 20 labels for right side
            CreateLabel(n, 738, top_pos, 63, 20, 0, 0, 2, 2, 255, 255, 255)
            top_pos = top_pos + 22
        Next

    End Sub

    ''' <summary>
    ''' Time labels 9 to 16, 109 by 40 at x 688, one per row from y 66.
    ''' </summary>
    Private Sub Create_Time_Labels_8()
        Dim top_pos As Short = 66
        Dim n As Byte

        For n = 9 To 16
            ClearSingleBuffer(4, n)
        Next

        For n = 9 To 16
            'create 109 x 40 labels for right side
            CreateLabel(n, 688, top_pos, 109, 40, 0, 1, 2, 3, 255, 255, 255)
            top_pos = top_pos + 44
        Next


    End Sub
    ''' <summary>
    ''' A 1-pixel-high bar along the top edge of each name row (y 64 + 22·row), 312 wide, range 0 to
    ''' 100, red on white. Bars 1 to 16 are on the left at x 22 and 17 to 32 on the right at x 424,
    ''' matching the name-label numbers.
    ''' </summary>
    Private Sub Create_Progressbars_32()

        Dim top_pos As Short
        Dim n As Byte

        top_pos = 64
        For n = 1 To 16
            'create 16 progressbars for left side
            DefinePlainBarGraph(n, 0, 100, 22, top_pos, 312, 1, 255, 0, 0, 255, 255, 255)
            'create 16 progressbars for right side
            DefinePlainBarGraph(n + 16, 0, 100, 424, top_pos, 312, 1, 255, 0, 0, 255, 255, 255)
            top_pos = top_pos + 22
        Next

    End Sub

    ''' <summary>
    ''' Eight 640-wide, 1-pixel bars at x 43 and y 66 + 44·row.
    ''' </summary>
    Private Sub Create_Progressbars_8()

        Dim top_pos As Short
        Dim n As Byte

        top_pos = 66
        For n = 1 To 8
            'create 8 progressbars
            DefinePlainBarGraph(n, 0, 100, 43, top_pos, 640, 1, 255, 0, 0, 255, 255, 255)
            top_pos = top_pos + 44
        Next

    End Sub

    ''' <summary>
    ''' The beep takes priority. With both boxes ticked, only the 2000 Hz, 50 ms beep plays;
    ''' otherwise the motor runs at 1000 for 50 ms if its box is ticked.
    ''' </summary>
    Private Sub Play_Feedback_Sound()

        Dim Buzzer_Frequency As Short
        Dim Motor_Frequency As Short
        Dim Buzzer_Duration As Short

        Buzzer_Frequency = 2000
        Motor_Frequency = 1000
        Buzzer_Duration = 50


        If My.Forms.Preferences.chkTR3TouchscreenBeep.Checked = True Then
            ActivateBuzzer(Buzzer_Frequency, Buzzer_Duration)
        Else
            If My.Forms.Preferences.chkTR3TouchscreenBuzzer.Checked = True Then
                ActivateMotor(Motor_Frequency, Buzzer_Duration)
            End If
        End If

    End Sub

    ' ==============================================================
    '      ====================================================
    '      =====          COMMAND FUNCTIONS             =======
    '      ====================================================
    ' ==============================================================

    ' ==============================================================
    ' ====                   BUFFERS                           =====
    ' ==============================================================

    Private Sub ClearAllBuffers()
        ' Init_Display sends this before it loads fonts and bitmaps and defines labels.
        SendToCom(Chr(&HFE))
        SendToCom(Chr(&HD1))
    End Sub
    ''' <summary>
    ''' Used before a label is defined again, with buffer type 4 and the label index.
    ''' </summary>
    Private Sub ClearSingleBuffer(ByVal buffertype As Byte, ByVal index As Byte)

        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&HD0)) '208 = 0xD0 = clear single buffer
        SendToCom(Chr(buffertype)) '0 = string or  touch region buffers, 4 = LabelField Buffer
        SendToCom(Chr(index))

    End Sub

    ' ==============================================================
    ' ====                   FONTS/BITMAPS                     =====
    ' ==============================================================

    Private Sub LoadFont(ByVal fontindex As Short, ByVal fontname As String)
        ' Sends 0xFE, "(" (0x28, which ShowErrorCodes reports as Load Font), the slot byte, then
        ' the device-side path one character at a time, ending with a null.
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Loading Font " & fontindex & " = " & fontname & " ...", "Remote")
        Dim filename As String = (fontpath + fontname)
        SendToCom(Chr(&HFE))
        SendToCom("(")
        SendToCom(Chr(fontindex))
        For n As Integer = 0 To filename.Length - 1
            SendToCom(filename.Substring(n, 1))
        Next
        SendToCom(ControlChars.NullChar)       'terminate file name string
    End Sub

    ''' <summary>
    ''' Same framing as LoadFont, with the graphics folder in front of the name; its command code
    ''' matches Load Bitmap in ShowErrorCodes.
    ''' </summary>
    Private Sub LoadBitmap(ByVal bitmapindex As Short, ByVal bitmapname As String)
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Loading Bitmap " & bitmapindex & " = " & bitmapname & " ...", "Remote")
        Dim filename As String = (graphicspath + bitmapname)
        SendToCom(Chr(&HFE))
        SendToCom("_")                 '0x5F = load bitmap
        SendToCom(Chr(bitmapindex))
        For n As Integer = 0 To filename.Length - 1
            SendToCom(filename.Substring(n, 1))
        Next
        SendToCom(ControlChars.NullChar)
    End Sub

    ''' <summary>
    ''' Saves a screen area into a bitmap buffer; position and size go as two-byte values, high byte
    ''' first.
    ''' </summary>
    Private Sub CopyScreenRectangle(ByVal index As Byte, ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("`") '96 = 0x60 = stores a portion of the screen into a bitmap buffer
        SendToCom(Chr(index))
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
    End Sub

    ' ==============================================================
    ' ====          MODULE CONFIGURATION                      =====
    ' ==============================================================

    Public Sub SetFlowControlMode(ByVal state As Integer)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(":") '58 = 0x3A = change flow control state
        SendToCom(Chr(state)) '0 = GDM mode, 255 = EA mode
    End Sub
    ''' <summary>
    ''' The rate goes as four bytes, most significant first: 115200 = 0x0001C200 is sent as 0x00,
    ''' 0x01, 0xC2, 0x00.
    ''' </summary>
    Public Sub SetBaudRate(ByVal baudrate As Integer)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("9") '57 = 0x39 = set baud rate
        SendFourBytes(baudrate)
    End Sub

    ' ==============================================================
    ' ====              SCREEN AND DRAWING                   =====
    ' ==============================================================

    Private Sub ClearScreen()
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("X") '88 = 0x58 = clear screen
    End Sub

    ''' <summary>
    ''' Switches the device's manual update mode on (1) or off (0); Draw_All_Channels wraps its
    ''' redraw in it.
    ''' </summary>
    Private Sub Enable_Manual_Update(ByVal status As Boolean)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("Z")
        If status = True Then
            SendToCom(Chr(&H1))
        Else
            SendToCom(Chr(&H0))
        End If
    End Sub

    ''' <summary>
    ''' Sent while manual update mode is on, as Draw_All_Channels does.
    ''' </summary>
    Private Sub Manual_Update()
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("[")
    End Sub

    ''' <summary>
    ''' Sets the colour for the rectangles drawn afterwards; the rectangle commands carry no colour
    ''' of their own.
    ''' </summary>
    Private Sub SetDrawingColour(ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("c") '99 = 0x63 = set drawing color
        SendToCom(Chr(red))
        SendToCom(Chr(green))
        SendToCom(Chr(blue))
    End Sub

    Private Sub SetBackgroundDrawingColour(ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("V")      '0x56 Sets the background used for drawing fonts and 9slice bitmaps.
        SendToCom(Chr(red))
        SendToCom(Chr(green))
        SendToCom(Chr(blue))
    End Sub

    ''' <summary>
    ''' Outline with four two-byte geometry values plus a two-byte corner radius.
    ''' </summary>
    Private Sub DrawRoundedRectangle(ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short, ByVal radius As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ChrW(&H7F)) '127 = 0x7F = draw rounded rectangle (outline)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
        SendTwoBytes(radius)
    End Sub
    Private Sub DrawRectangle(ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("r") '114 = 0x72 = draw rectangle (outline)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
    End Sub

    ''' <summary>
    ''' Filled with the current drawing colour. It is also used with black to blank an area.
    ''' </summary>
    Private Sub DrawFilledRectangle(ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("x") '120 = 0x78 = draw rectangle (filled)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
    End Sub

    Private Sub DrawFilledRoundedRectangle(ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short, ByVal radius As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(128)) '128 = 0x80 = draw rounded rectangle (filled)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
        SendTwoBytes(radius)
    End Sub
    ''' <summary>
    ''' Places a stored bitmap, either a slot from LoadBitmap or buffer 255 from
    ''' CopyScreenRectangle, with its top-left corner at x, y.
    ''' </summary>
    Private Sub DisplayBitmap(ByVal index As Byte, ByVal x As Short, ByVal y As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ChrW(97)) '97 = 0x61 = display bitmap
        SendToCom(Chr(index))
        SendTwoBytes(x)
        SendTwoBytes(y)
    End Sub

    ' ==============================================================
    ' ====                 BARGRAPHS                          =====
    ' ==============================================================

    Private Sub DefinePlainBarGraph(ByVal index As Byte, ByVal Min As Short, ByVal Max As Short, ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short, ByVal FGR As Byte, ByVal FGG As Byte, ByVal FGB As Byte, ByVal BGR As Byte, ByVal BGG As Byte, ByVal BGB As Byte)
        ' Parameter order: index byte; min, max, x, y, width and height as two-byte values;
        ' foreground and background RGB; then a fixed trailing 1.
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ChrW(&H67)) '0x67 = define plain bar graph
        SendToCom(Chr(index))
        SendTwoBytes(Min)
        SendTwoBytes(Max)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
        SendToCom(Chr(FGR))
        SendToCom(Chr(FGG))
        SendToCom(Chr(FGB))
        SendToCom(Chr(BGR))
        SendToCom(Chr(BGG))
        SendToCom(Chr(BGB))
        SendToCom(ChrW(1))
    End Sub
    ''' <summary>
    ''' Sets a bar graph's value within its min to max range; the views here use 0 to 100.
    ''' </summary>
    Private Sub UpdateBarGraphValue(ByVal index As Byte, ByVal value As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ChrW(&H69)) '0x69 = update bargraph
        SendToCom(Chr(index))
        SendTwoBytes(value)
    End Sub
    Private Sub ClearAllBargraphs()
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ChrW(&H6B)) '0x6B = Clear all bargraphs
    End Sub

    ' ==============================================================
    ' ====              RESET AND SPECIAL COMMANDS           =====
    ' ==============================================================

    Private Sub ResetModule()
        ' Close_Display sends this after clearing the touch regions.
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&H1)) '1 = 0x01 = Reset module
    End Sub
    ''' <summary>
    ''' Firmware_Update sends this, then closes the port and looks for the device's drive.
    ''' </summary>
    Private Sub EnterMassStorageMode()
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&H4)) '0x04 = Enter Mass Storage Mode
    End Sub

    ' ==============================================================
    ' ====                      GET INFO                      =====
    ' ==============================================================

    Public Sub GetModuleString()
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Getting display type ...", "Remote")
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("8") '0x38 = get module String
    End Sub
    ''' <summary>
    ''' Unlike the loaders, this writes the text in a single call and then terminates it with a
    ''' null.
    ''' </summary>
    Public Sub GetEchoString(ByVal text As String)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(255))
        SendToCom(text)
        SendToCom(ControlChars.NullChar)
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Sending echo string: " & text, "Remote")
    End Sub
    ''' <summary>
    ''' Protocol revision query: 0xFE followed by a null byte.
    ''' </summary>
    Private Sub GetProtocolRevision()
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Getting firmware version ...", "Remote")
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(ControlChars.NullChar)
    End Sub

    ' ==============================================================
    ' ====                 CONFIGURATION                      =====
    ' ==============================================================

    Public Sub SetBacklightBrightness()

        Dim backlightcontrast As Byte

        ' Preference value times 32, minus 1: 1 gives 31, 4 gives 127 and 8 gives 255.
        backlightcontrast = (My.Forms.Preferences.updTR3DisplayBrightness.Value * 32) - 1

        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Setting backlight brightness to " & backlightcontrast, "Remote")
        SendToCom(Chr(&HFE)) '254 = 0xFE = Special command prefix
        SendToCom(Chr(&H99)) '0x99 = SetBacklightContrast
        SendToCom(Chr(backlightcontrast))                       'backlight ranges from 0x00 - 0xFF
    End Sub
    Private Sub SetScreenOrientation(ByVal orientation As Byte)
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: Setting screen to orientation " & orientation, "Remote")
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("2") '0x32 = Set Screen Orientation
        SendToCom(Chr(orientation))          'Orientation in 90 degree increments
    End Sub
    ''' <summary>
    ''' The delay is carried out by the device; this routine sends the two-byte time and returns.
    ''' </summary>
    Private Sub Delay(ByVal delaytime As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&H2)) '0x02 = delay
        SendTwoBytes(delaytime)
    End Sub

    Public Sub SetInputFeedback(ByVal InputOutputType As Byte, ByVal DownFrequency As Short, ByVal UpFrequency As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&HB6)) '0xB6 = Set Input Feedback (Set Buzzer/Piezo feedback on touching screen)
        SendToCom(Chr(InputOutputType))
        SendTwoBytes(DownFrequency)
        SendTwoBytes(UpFrequency)
    End Sub
    Public Sub ActivateBuzzer(ByVal frequency As Short, ByVal duration As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&HBB)) '187 = 0xBB = Activate buzzer (beep)
        SendTwoBytes(frequency)                      'Frequency in Hz
        SendTwoBytes(duration)                       'Duration in Milliseconds (Number > 0)
    End Sub
    Public Sub ActivateMotor(ByVal frequency As Short, ByVal duration As Short)
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom(Chr(&HA0)) '160 = 0xA0 = Activate motor (vibration)
        SendTwoBytes(frequency)                      'Frequency in Hz
        SendTwoBytes(duration)                       'Duration in Milliseconds (Number > 0)
    End Sub

    ''' <summary>
    ''' Skips sending when the slot equals the cached one; Init_Display resets the cache to 255. The
    ''' command byte "1" is 0x31, which ShowErrorCodes reports as Set Font.
    ''' </summary>
    Private Sub SetCurrentFont(ByVal fontindex As Byte)
        If fontindex = current_font Then Exit Sub
        SendToCom(Chr(&HFE))
        SendToCom("1")
        SendToCom(Chr(fontindex))
        current_font = fontindex
    End Sub
    ''' <summary>
    ''' Skips a repeated size unless force_font_size is set, which this call consumes.
    ''' </summary>
    Private Sub SetFontSize(ByVal fontsize As Byte)
        If force_font_size = False Then
            If fontsize = current_font_size Then Exit Sub
        Else
            force_font_size = False
        End If
        SendToCom(Chr(&HFE))
        SendToCom("3")
        SendToCom(Chr(fontsize))
        current_font_size = fontsize
    End Sub

    ''' <summary>
    ''' Skips a colour equal to the cached one unless force_text_color is set; the flag is cleared
    ''' as it is used.
    ''' </summary>
    Private Sub SetTextColor(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)
        If force_text_color = False Then
            If current_text_color_R = R And current_text_color_G = G And current_text_color_B = B Then Exit Sub
        Else
            force_text_color = False
        End If
        SendToCom(Chr(&HFE))
        SendToCom(".")
        SendToCom(Chr(R))
        SendToCom(Chr(G))
        SendToCom(Chr(B))
        current_text_color_R = R
        current_text_color_G = G
        current_text_color_B = B
    End Sub
    ''' <summary>
    ''' Sets where the next PrintUnicodeText starts.
    ''' </summary>
    Private Sub SetTextInsertionPoint(ByVal x As Short, ByVal y As Short)
        SendToCom(Chr(&HFE))
        SendToCom("y")
        SendTwoBytes(x)
        SendTwoBytes(y)
    End Sub
    ''' <summary>
    ''' Empty text sends nothing. Otherwise it sends a two-byte length, then each UTF-16 code unit
    ''' low byte first, so "A" (65) goes as 0x41, 0x00.
    ''' </summary>
    Private Sub PrintUnicodeText(ByVal text As String)
        If text = "" Then Exit Sub
        SendToCom(Chr(&HFE)) '254 = 0xFE = command prefix
        SendToCom("$") '36 = 0x24 = print text
        SendTwoBytes(text.Length)
        Dim value As Integer
        For n As Integer = 0 To text.Length - 1
            value = AscW(text.Substring(n, 1))
            SendToCom(Chr(value And &HFF))
            SendToCom(Chr(value >> 8))
        Next
    End Sub

    ' ==============================================================
    ' ====                   LABELS                            =====
    ' ==============================================================

    Private Sub CreateLabel(ByVal index As Byte, ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short, _
                            ByVal rotation As Short, ByVal vjust As Byte, ByVal hjust As Byte, ByVal fontindex As Byte, ByVal R As Byte, ByVal G As Byte, ByVal B As Byte)

        ' Label indices in use: 1 to 64 for the current layout, 101 to 103 for the preset section
        ' and 251 to 255 for messages. UpdateLabel later changes the text by index.
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(&H10)) 'Define Label - 0x10 (16)
        SendToCom(Chr(index))
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
        SendTwoBytes(rotation)               'Rotation Factor (0 - 359)
        SendToCom(Chr(vjust))                'Vertical Justification (0 - 1 ALIGN_TOP, ALIGN_BOTTOM or 2 ALIGN_CENTER)
        SendToCom(Chr(hjust))                'Horizontal Justification (0 - ALIGN_LEFT, 1 - ALIGN_RIGHT or 2 ALIGN_CENTER)
        SendToCom(Chr(fontindex))            'Font Index (0-7)
        SendToCom(Chr(R))              'Foreground Color Byte 1 (0-255)
        SendToCom(Chr(G))              'Foreground Color Byte 2 (0-255)
        SendToCom(Chr(B))              'Foreground Color Byte 3 (0-255)

    End Sub
    ''' <summary>
    ''' Same text encoding as PrintUnicodeText, but empty text is still sent, with length 0; this is
    ''' how labels are blanked, as in Draw_Preset_Names.
    ''' </summary>
    Private Sub UpdateLabel(ByVal index As Byte, ByVal text As String)
        Dim value As Integer
        SendToCom(Chr(&HFE))                'Start Command - 0xFE
        SendToCom(Chr(&H11))                'Update Label (17) - 0x11
        SendToCom(Chr(index))               'Label Index
        SendToCom(Chr(&H1))                 'Update Type code (1-UPDATE_TEXT)
        SendTwoBytes(text.Length)           'New Text Length 16-BIT
        For n As Integer = 0 To text.Length - 1
            value = AscW(text.Substring(n, 1))
            SendToCom(Chr(value And &HFF))
            SendToCom(Chr(value >> 8))
        Next
    End Sub

    ' ==============================================================
    ' ====                  TOUCH                             =====
    ' ==============================================================

    Private Sub SetFontRenderingStyle(ByVal style As Byte)
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(211)) 'Set Font Rendering Style - 0xD3 (211)
        SendToCom(Chr(style)) '0 - NORMALRENDER, 1 - ANTIALIASED RENDER
    End Sub

    Private Sub CreateTouchRegion(ByVal index As Byte, ByVal x As Short, ByVal y As Short, ByVal width As Short, ByVal height As Short, ByVal up As Byte, ByVal down As Byte)
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(132)) 'Define Touch Region - 0x84 (132)
        SendToCom(Chr(index)) 'Index (0-31)
        SendTwoBytes(x)
        SendTwoBytes(y)
        SendTwoBytes(width)
        SendTwoBytes(height)
        SendToCom(Chr(up))
        SendToCom(Chr(down))
    End Sub

    Private Sub ClearTouchRegion(ByVal index As Byte)
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(133)) 'Clear Touch Region - 0x85 (133)
        SendToCom(Chr(index)) 'Index (0-31)
    End Sub

    Private Sub ClearAllTouchRegions()
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(134)) 'Clear All Touch Regions - 0x86 (134)
    End Sub

    Private Sub ChangeTouchReportingStyle(ByVal type As Byte)
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(135)) 'Change Touch Reporting Style - 0x87 (135)
        SendToCom(Chr(type))
    End Sub

    Private Sub CalibrateTouchscreen()
        SendToCom(Chr(&HFE)) 'Start Command - 0xFE
        SendToCom(Chr(139)) '139 = 0x8B = Start Touchscreen Calibration Sequence
    End Sub

    ' ==============================================================
    ' ====                   GPO                               =====
    ' ==============================================================

    Private Sub ResetAllGPOs()
        ' Sends state 0 (a null byte) to outputs 1 to 6.
        For n As Byte = 1 To 6
            SendToCom(Chr(&HFE))
            SendToCom("I")
            SendToCom(Chr(n))
            SendToCom(ControlChars.NullChar)
        Next
    End Sub

    ''' <summary>
    ''' Same command as ResetAllGPOs, with state 1 for on.
    ''' </summary>
    Private Sub SetSingleGPO(ByVal index As Byte, ByVal state As Boolean)
        SendToCom(Chr(&HFE))
        SendToCom("I")
        SendToCom(Chr(index))
        If state = True Then
            SendToCom(Chr(&H1))
        Else
            SendToCom(Chr(&H0))
        End If
    End Sub

    ' ==============================================================
    ' ====                  SEND DATA                         =====
    ' ==============================================================

    Private Sub SendFourBytes(ByVal value As Integer)
        ' Highest byte first; see SetBaudRate for a worked example.
        SendToCom(Chr((value >> 24) And &HFF))
        SendToCom(Chr((value >> 16) And &HFF))
        SendToCom(Chr((value >> 8) And &HFF))
        SendToCom(Chr(value And &HFF))
    End Sub
    ''' <summary>
    ''' Two bytes, high first: 670 goes as 670 &gt;&gt; 8 = 2, then 670 And 255 = 158 (0x02, 0x9E).
    ''' Coordinates, sizes, times and text lengths all use this.
    ''' </summary>
    Private Sub SendTwoBytes(ByVal value As Short)
        SendToCom(Chr(value >> 8))
        SendToCom(Chr(value And &HFF))
    End Sub
    ''' <summary>
    ''' Single path to the serial port. The open check runs on each call, so with the port closed
    ''' every command in this module does nothing. An exception from Write is caught and discarded,
    ''' so callers never see a send failure.
    ''' </summary>
    Private Sub SendToCom(ByVal character As String)
        Try
            If My.Forms.MainForm.COMPort1.IsOpen = False Then Exit Sub
            My.Forms.MainForm.COMPort1.Write(character)
        Catch ex As Exception
        End Try
    End Sub


    ' ==============================================================
    ' ====              DIAGNOSTICS                          =====
    ' ==============================================================

    Public Sub ShowErrorCodes(ByVal command As Integer, ByVal message As Integer)
        ' Builds a log line from a command byte and a status byte reported by the device. The
        ' calibrate command has its own status meanings (1 success, 0xC invalid), so it jumps past
        ' the general table, which the other commands use. An unknown command or status leaves its
        ' part of the line empty.
        Dim msg As String = ""
        Dim cmd As String = ""

        Select Case command
            Case &H28
                cmd = "Load Font = "
            Case &H31
                cmd = "Set Font = "
            Case &H5F
                cmd = "Load Bitmap = "
            Case &H61
                cmd = "Display Bitmap = "
            Case &H69
                cmd = "Update Bargraph = "
            Case &H8B
                cmd = "Calibrate Touchscreen = "
                Select Case message
                    Case &H1
                        msg = "Calibration Successful"
                    Case &HC
                        msg = "Calibration Invalid"
                End Select
                GoTo skip
        End Select
        Select Case message
            Case &H0
                msg = "File Not Found"
            Case &H1
                msg = "Invalid Bitmap File Format"
            Case &H2
                msg = "Invalid 9Slice Metrics"
            Case &H3
                msg = "Invalid 9Slice Index"
            Case &H4
                msg = "Invalid Bitmap Index"
            Case &H5
                msg = "Invalid Bargraph Index"
            Case &H6
                msg = "Invalid Animation Index"
            Case &H7
                msg = "Invalid Animation File Format"
            Case &H8
                msg = "Invalid Font Index"
            Case &H9
                msg = "Invalid Command Parameters"
            Case &HA
                msg = "Display is out of RAM"
            Case &HB
                msg = "Invalid Region File Format"
            Case &HC
                msg = "Invalid Touch Calibration"
            Case &HD
                msg = "Successful Touch Calibration"
            Case &HE
                msg = "Invalid File Format"
            Case &HF
                msg = "Invalid Trace Index"
            Case &H10
                msg = "Invalid Touch Region"
            Case &HFE
                msg = "Success"
            Case &HFF
                msg = "Unknown Exception"
        End Select

skip:
        My.Forms.SystemMessages.AddSystemMessage("TR-3 Remote: " & cmd & msg, "Remote")

    End Sub

End Module
