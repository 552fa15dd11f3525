' Holds the shared state for up to three parallel I/O devices and prepares the three configuration
' grids on Preferences where their lines are edited. Each device has 24 lines in three ports of
' eight, and grid rows 1..24 map directly onto array indices 1..24. Initialize_PIOGrid writes the
' header text, fills the dropdown item collections and merges the port cells. The other public
' routines take a grid row, read its cell text and either push the port direction to the sibling
' lines or convert the interval and duration text into millisecond values in the per-line arrays.
' The live arrays and their _Buffer twins have the same shapes, and this module reads and writes
' only the live grid-derived arrays.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Collections.Specialized
Imports Missing = System.Reflection.Missing


Imports Microsoft.Win32
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Drawing.Printing

Imports Syncfusion.Drawing


Partial Module GPIO

    ''' <summary>
    ''' One open flag per device, numbered 1..3 like the grids SfPIOGrid1..3 and the device argument
    ''' of the routines below.
    ''' </summary>
    Public PIOIsOpen1 As Boolean = False
    Public PIOIsOpen2 As Boolean = False
    Public PIOIsOpen3 As Boolean = False
    Public PIOPollingInMS As Integer

    Public PIOTabPageDevice2 As TabPage
    Public PIOTabPageDevice3 As TabPage

    'Modifiers for Wide and ISA devices
    Public PIOActive1 As Boolean
    Public PIOActive2 As Boolean
    Public PIOActive3 As Boolean

    'Port directions
    Public PIODirectionDevice1Port1 As String
    Public PIODirectionDevice1Port2 As String
    Public PIODirectionDevice1Port3 As String
    Public PIODirectionDevice2Port1 As String
    Public PIODirectionDevice2Port2 As String
    Public PIODirectionDevice2Port3 As String
    Public PIODirectionDevice3Port1 As String
    Public PIODirectionDevice3Port2 As String
    Public PIODirectionDevice3Port3 As String

    'Modifiers for Wide und ISA devices
    Public PIOActive1_Buffer As Boolean
    Public PIOActive2_Buffer As Boolean
    Public PIOActive3_Buffer As Boolean

    'Port directions
    Public PIODirectionDevice1Port1_Buffer As String
    Public PIODirectionDevice1Port2_Buffer As String
    Public PIODirectionDevice1Port3_Buffer As String
    Public PIODirectionDevice2Port1_Buffer As String
    Public PIODirectionDevice2Port2_Buffer As String
    Public PIODirectionDevice2Port3_Buffer As String
    Public PIODirectionDevice3Port1_Buffer As String
    Public PIODirectionDevice3Port2_Buffer As String
    Public PIODirectionDevice3Port3_Buffer As String

    'current sate of GPO
    Public GPOFunction(73) As String ' current output state
    ''' <summary>
    ''' These per-line arrays are declared (24), so they hold indices 0..24; the grid rows 1..24 use
    ''' indices 1..24, and this module never touches slot 0.
    ''' </summary>
    Public GPOTimeDevice1(24) As Integer ' the time when the GPOx output was set
    Public GPOTimeDevice2(24) As Integer ' the time when the GPOx output was set
    Public GPOTimeDevice3(24) As Integer ' the time when the GPOx output was set

    'The time after which all changes for the DSR should be released
    Public GPOStartTimeDevice1(24) As Integer ' the time when the GPx output was set
    Public GPOStartTimeDevice2(24) As Integer ' the time when the GPx output was set
    Public GPOStartTimeDevice3(24) As Integer ' the time when the GPx output was set

    'The duartion of the DSR-line (in s)
    Public GPODurationDevice1(24) As Integer
    Public GPODurationDevice2(24) As Integer
    Public GPODurationDevice3(24) As Integer

    'helper, because Sleep is too exaggerated

    Public GPOIsActiveDevice1(24) As Boolean ' stores if an action is currently active
    Public GPOIsActiveDevice2(24) As Boolean ' stores if an action is currently active
    Public GPOIsActiveDevice3(24) As Boolean ' stores if an action is currently active


    ''' <summary>
    ''' SfPIOGrid_SetIntervalTimes fills these with the grid value taken as milliseconds, unchanged:
    ''' "250" is stored as 250, and "Hold" is stored as 0.
    ''' </summary>
    Public GPOIntervalDevice1(24) As Integer
    Public GPOIntervalDevice2(24) As Integer
    Public GPOIntervalDevice3(24) As Integer

    'Attributes for GPI 

    Public GPILineStateDevice1(24) As Boolean
    Public GPILineStateDevice2(24) As Boolean
    Public GPILineStateDevice3(24) As Boolean

    Public PIOFunctionDevice1Line(24) As String
    Public PIOFunctionDevice2Line(24) As String
    Public PIOFunctionDevice3Line(24) As String

    Public PIOInvertDevice1Line(24) As Boolean
    Public PIOInvertDevice2Line(24) As Boolean
    Public PIOInvertDevice3Line(24) As Boolean

    Public PIOIntervalDevice1Line(24) As String
    Public PIOIntervalDevice2Line(24) As String
    Public PIOIntervalDevice3Line(24) As String

    Public PIODurationDevice1Line(24) As String
    Public PIODurationDevice2Line(24) As String
    Public PIODurationDevice3Line(24) As String

    ''' <summary>
    ''' These buffer arrays mirror the live per-line settings above, with the same types and the
    ''' same 0..24 index range.
    ''' </summary>
    Public PIOFunctionDevice1Line_Buffer(24) As String
    Public PIOFunctionDevice2Line_Buffer(24) As String
    Public PIOFunctionDevice3Line_Buffer(24) As String

    Public PIOInvertDevice1Line_Buffer(24) As Boolean
    Public PIOInvertDevice2Line_Buffer(24) As Boolean
    Public PIOInvertDevice3Line_Buffer(24) As Boolean

    Public PIOIntervalDevice1Line_Buffer(24) As String
    Public PIOIntervalDevice2Line_Buffer(24) As String
    Public PIOIntervalDevice3Line_Buffer(24) As String

    Public PIODurationDevice1Line_Buffer(24) As String
    Public PIODurationDevice2Line_Buffer(24) As String
    Public PIODurationDevice3Line_Buffer(24) As String

    'Copy storage for GPIO settings copy buffer
    '-------------------------------------------------
    Public GPIOChannelInCopyBuffer As Short = 1

    Public GPIOFunctionCopyBufferDevice1(24) As String
    Public GPIOFunctionCopyBufferDevice2(24) As String
    Public GPIOFunctionCopyBufferDevice3(24) As String


    'Modifiers for the global DSR-Line-Settings
    Private GPIORegistryEntry As String

    'The column numbers for the grid
    '--------------------------------
    Public SfPIOGrid_PortColumn As Integer = 0
    Public SfPIOGrid_LineColumn As Integer = 1
    Public SfPIOGrid_DirectionColumn As Integer = 2
    Public SfPIOGrid_FunctionColumn As Integer = 3
    Public SfPIOGrid_InvertColumn As Integer = 4
    Public SfPIOGrid_IntervalColumn As Integer = 5
    Public SfPIOGrid_DurationColumn As Integer = 6
    Public SfPIOGrid_StatusColumn As Integer = 7

    'The collections for the comboboxes for GPIO-Configuration
    Public SfPIOGrid_Direction As New StringCollection
    Public SfPIOGrid_IN_Functions As New StringCollection
    Public SfPIOGrid_OUT_Functions As New StringCollection
    Public SfPIOGrid_Interval As New StringCollection
    Public SfPIOGrid_Duration As New StringCollection

    Public SfPIOGrid_Original_Cell_Text As String = ""

    'Different styles for each cell in the grid
    '-------------------------------------------
    Public SfPIOGrid_Direction_Style As GridStyleInfo
    Public SfPIOGrid_Function_Style As GridStyleInfo
    Public SfPIOGrid_Interval_Style As GridStyleInfo
    Public SfPIOGrid_Duration_Style As GridStyleInfo


    'For PIO Grid Control

    Public Sub Initialize_PIOGrid()

        Dim a As Integer

        '--------------------------
        With SystemMessages
            .AddSystemMessage("Initializing PIO Grid...", "System")
        End With

        Switch_Language()

        AddIntervalItems()
        AddDurationItems()

        AddDirectionItems()
        AddFunctionItems()

        a = 1

        ' Runs the rows 1..24 on all three grids. Writing "-" marks each line as unassigned, and
        ' "-" matches the first entry of the direction and function lists.
        Do Until a > 24
            Preferences.SfPIOGrid1(a, SfPIOGrid_LineColumn).Text = a.ToString
            Preferences.SfPIOGrid2(a, SfPIOGrid_LineColumn).Text = a.ToString
            Preferences.SfPIOGrid3(a, SfPIOGrid_LineColumn).Text = a.ToString

            Preferences.SfPIOGrid1(a, SfPIOGrid_DirectionColumn).Text = "-"
            Preferences.SfPIOGrid2(a, SfPIOGrid_DirectionColumn).Text = "-"
            Preferences.SfPIOGrid3(a, SfPIOGrid_DirectionColumn).Text = "-"

            Preferences.SfPIOGrid1(a, SfPIOGrid_FunctionColumn).Text = "-"
            Preferences.SfPIOGrid2(a, SfPIOGrid_FunctionColumn).Text = "-"
            Preferences.SfPIOGrid3(a, SfPIOGrid_FunctionColumn).Text = "-"

            a = a + 1

        Loop


        ' The port number is written only into the first row of each group of eight, at rows 1, 9
        ' and 17. The covered ranges below then stretch that cell over the group.
        Preferences.SfPIOGrid1(1, SfPIOGrid_PortColumn).Text = "1"
        Preferences.SfPIOGrid2(1, SfPIOGrid_PortColumn).Text = "1"
        Preferences.SfPIOGrid3(1, SfPIOGrid_PortColumn).Text = "1"

        Preferences.SfPIOGrid1(9, SfPIOGrid_PortColumn).Text = "2"
        Preferences.SfPIOGrid2(9, SfPIOGrid_PortColumn).Text = "2"
        Preferences.SfPIOGrid3(9, SfPIOGrid_PortColumn).Text = "2"

        Preferences.SfPIOGrid1(17, SfPIOGrid_PortColumn).Text = "3"
        Preferences.SfPIOGrid2(17, SfPIOGrid_PortColumn).Text = "3"
        Preferences.SfPIOGrid3(17, SfPIOGrid_PortColumn).Text = "3"

        ' The covered ranges merge the port column over each group of eight rows. This makes the
        ' port numbers written at rows 1, 9 and 17 span their lines.
        Preferences.SfPIOGrid1.CoveredRanges.Add(GridRangeInfo.Cells(1, SfPIOGrid_PortColumn, 8, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid1.CoveredRanges.Add(GridRangeInfo.Cells(9, SfPIOGrid_PortColumn, 16, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid1.CoveredRanges.Add(GridRangeInfo.Cells(17, SfPIOGrid_PortColumn, 24, SfPIOGrid_PortColumn))

        Preferences.SfPIOGrid2.CoveredRanges.Add(GridRangeInfo.Cells(1, SfPIOGrid_PortColumn, 8, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid2.CoveredRanges.Add(GridRangeInfo.Cells(9, SfPIOGrid_PortColumn, 16, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid2.CoveredRanges.Add(GridRangeInfo.Cells(17, SfPIOGrid_PortColumn, 24, SfPIOGrid_PortColumn))

        Preferences.SfPIOGrid3.CoveredRanges.Add(GridRangeInfo.Cells(1, SfPIOGrid_PortColumn, 8, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid3.CoveredRanges.Add(GridRangeInfo.Cells(9, SfPIOGrid_PortColumn, 16, SfPIOGrid_PortColumn))
        Preferences.SfPIOGrid3.CoveredRanges.Add(GridRangeInfo.Cells(17, SfPIOGrid_PortColumn, 24, SfPIOGrid_PortColumn))

    End Sub


    Public Sub AddFunctionItemsForGPI()

    End Sub

    Public Sub AddFunctionItemsForGPO()

    End Sub

    ''' <summary>
    ''' Fills a StringCollection for the Interval property with predefined values.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub AddIntervalItems()
        ' "Hold" comes first, followed by millisecond values. SfPIOGrid_SetIntervalTimes maps
        ' "Hold" to 0 and parses every other entry as an Integer, so any entry added here must be
        ' either "Hold" or a plain number.
        SfPIOGrid_Interval.AddRange(New String() {"Hold", "50", "100", "250", "500", "750", "1000", "1500", "2000", "3000", "4000", "5000"})
    End Sub


    ''' <summary>
    ''' Fills a StringCollection for the Duration property with predefined values.
    ''' </summary>
    ''' <remarks>
    '''</remarks>
    Private Sub AddDurationItems()
        ' This list holds "Hold" plus the whole seconds 1..180, 181 entries in total. A chosen
        ' number is later multiplied by 1000, so "180" becomes 180000 ms.
        SfPIOGrid_Duration.Add("Hold")
        For i As Integer = 1 To 180
            SfPIOGrid_Duration.Add(i.ToString)
        Next

    End Sub


    ''' <summary>
    ''' Fills a StringCollection for the Direction property with predefined values.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub AddDirectionItems()
        ' "-" is the unset state that Initialize_PIOGrid writes into every row. "IN" and "OUT" are
        ' the values compared against in SfPIOGrid_SynchronizePortDirections.
        SfPIOGrid_Direction.AddRange(New String() {"-", "IN", "OUT"})
    End Sub

    ''' <summary>
    ''' Fills a StringCollection for the Function property with predefined values.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>

    Public Sub AddFunctionItems()

        ' Clearing first lets this routine be called again without duplicates. The IN list ends up
        ' with 1 + 64 + 7 = 72 entries and the OUT list with 1 + 64 + 8 = 73.
        SfPIOGrid_IN_Functions.Clear()
        SfPIOGrid_IN_Functions.Add("-")
        For i As Integer = 1 To 64
            SfPIOGrid_IN_Functions.Add("Start/Stop Channel " & i.ToString)
        Next
        SfPIOGrid_IN_Functions.AddRange(New String() {"Stop all channels", "Next Preset", "Previous Preset", "Next Channel", "Previous Channel", "Next Sound", "Previous Sound"})

        SfPIOGrid_OUT_Functions.Clear()
        SfPIOGrid_OUT_Functions.Add("-")
        For i As Integer = 1 To 64
            SfPIOGrid_OUT_Functions.Add("Start/Stop Channel " & i.ToString)
        Next
        SfPIOGrid_OUT_Functions.AddRange(New String() {"X-Keys F1", "X-Keys F2", "X-Keys F3", "X-Keys F4", "X-Keys F5", "X-Keys F6", "X-Keys F7", "X-Keys F8"})

    End Sub

    Private Sub Switch_Language()
        ' Any UILanguage value other than exactly "english" falls through to the German headers.
        ' The Port and Line header cells are not written here.
        If UILanguage = "english" Then
            'the english grid headers-----------------------------------
            Preferences.SfPIOGrid1(0, SfPIOGrid_DirectionColumn).Text = "Direction"
            Preferences.SfPIOGrid1(0, SfPIOGrid_FunctionColumn).Text = "Function"
            Preferences.SfPIOGrid1(0, SfPIOGrid_InvertColumn).Text = "Invert"
            Preferences.SfPIOGrid1(0, SfPIOGrid_IntervalColumn).Text = "Interval"
            Preferences.SfPIOGrid1(0, SfPIOGrid_DurationColumn).Text = "Duration"

            Preferences.SfPIOGrid2(0, SfPIOGrid_DirectionColumn).Text = "Direction"
            Preferences.SfPIOGrid2(0, SfPIOGrid_FunctionColumn).Text = "Function"
            Preferences.SfPIOGrid2(0, SfPIOGrid_InvertColumn).Text = "Invert"
            Preferences.SfPIOGrid2(0, SfPIOGrid_IntervalColumn).Text = "Interval"
            Preferences.SfPIOGrid2(0, SfPIOGrid_DurationColumn).Text = "Duration"

            Preferences.SfPIOGrid3(0, SfPIOGrid_DirectionColumn).Text = "Direction"
            Preferences.SfPIOGrid3(0, SfPIOGrid_FunctionColumn).Text = "Function"
            Preferences.SfPIOGrid3(0, SfPIOGrid_InvertColumn).Text = "Invert"
            Preferences.SfPIOGrid3(0, SfPIOGrid_IntervalColumn).Text = "Interval"
            Preferences.SfPIOGrid3(0, SfPIOGrid_DurationColumn).Text = "Duration"

        Else '------------------------------- The german grid headers

            Preferences.SfPIOGrid1(0, SfPIOGrid_DirectionColumn).Text = "Richtung"
            Preferences.SfPIOGrid1(0, SfPIOGrid_FunctionColumn).Text = "Funktion"
            Preferences.SfPIOGrid1(0, SfPIOGrid_InvertColumn).Text = "Invertiert"
            Preferences.SfPIOGrid1(0, SfPIOGrid_IntervalColumn).Text = "Intervall"
            Preferences.SfPIOGrid1(0, SfPIOGrid_DurationColumn).Text = "Dauer"

            Preferences.SfPIOGrid2(0, SfPIOGrid_DirectionColumn).Text = "Richtung"
            Preferences.SfPIOGrid2(0, SfPIOGrid_FunctionColumn).Text = "Funktion"
            Preferences.SfPIOGrid2(0, SfPIOGrid_InvertColumn).Text = "Invertiert"
            Preferences.SfPIOGrid2(0, SfPIOGrid_IntervalColumn).Text = "Intervall"
            Preferences.SfPIOGrid2(0, SfPIOGrid_DurationColumn).Text = "Dauer"

            Preferences.SfPIOGrid3(0, SfPIOGrid_DirectionColumn).Text = "Richtung"
            Preferences.SfPIOGrid3(0, SfPIOGrid_FunctionColumn).Text = "Funktion"
            Preferences.SfPIOGrid3(0, SfPIOGrid_InvertColumn).Text = "Invertiert"
            Preferences.SfPIOGrid3(0, SfPIOGrid_IntervalColumn).Text = "Intervall"
            Preferences.SfPIOGrid3(0, SfPIOGrid_DurationColumn).Text = "Dauer"

        End If
    End Sub


    Public Sub SfPIOGrid_SynchronizePortDirections(ByVal sender As Object, ByVal line As Integer, ByVal state As String)
        '----------------------------------------------------------------------------
        'This function takes the cubrrently set direction of a line and checks if
        'therefore also the complete port must switch to input or output
        'e.g. if line 2 has been switched to IN then all other lines 
        'of the appropriate PARALLEL port need to switch to IN too

        Dim grid As New GridControl
        Dim i As Integer

        grid = Preferences.SfPIOGrid1 ' just to get something because GridControl does not allow NULL

        If sender Is Preferences.SfPIOGrid1 Then
            grid = Preferences.SfPIOGrid1
        End If

        If sender Is Preferences.SfPIOGrid2 Then
            grid = Preferences.SfPIOGrid2
        End If
        If sender Is Preferences.SfPIOGrid3 Then
            grid = Preferences.SfPIOGrid3
        End If

        ' Each case writes the whole port, including the line that was just edited, so the grid
        ' ends up with one direction per port.
        Select Case line

            Case 1 To 8

                For i = 1 To 8

                    grid(i, SfPIOGrid_DirectionColumn).Text = state
                    If state = "OUT" Then
                        grid(i, SfPIOGrid_IntervalColumn).Text = "Hold"
                        grid(i, SfPIOGrid_DurationColumn).Text = "Hold"
                    End If

                Next
            Case 9 To 16

                For i = 9 To 16
                    grid(i, SfPIOGrid_DirectionColumn).Text = state
                    If state = "OUT" Then
                        grid(i, SfPIOGrid_IntervalColumn).Text = "Hold"
                        grid(i, SfPIOGrid_DurationColumn).Text = "Hold"
                    End If
                Next

            Case 17 To 24

                For i = 17 To 24
                    grid(i, SfPIOGrid_DirectionColumn).Text = state
                    If state = "OUT" Then
                        grid(i, SfPIOGrid_IntervalColumn).Text = "Hold"
                        grid(i, SfPIOGrid_DurationColumn).Text = "Hold"
                    End If
                Next

        End Select


    End Sub

    ''' <summary>
    ''' Reads the interval cell of one row for device 1, 2 or 3; any other device number does
    ''' nothing. "Hold" stores 0, and if the line's action is active it drives the line steadily at
    ''' its on level, which is True, or False when Invert is checked. A cell reading "-" or empty
    ''' keeps the previous value. Any other text is converted with CType, so non-numeric text or an
    ''' index outside 0..24 raises an error, which jumps to ErrorHandler before the array is
    ''' changed.
    ''' </summary>
    Public Sub SfPIOGrid_SetIntervalTimes(device As Short, index As Integer)
        '---------------------------------------------------------------------
        ' This sub sets the new interval values which will then be set
        ' to the LPT- or USB parallelport when the function setting the pins starts
        '----------------------------------------------------------------------------

        On Error GoTo ErrorHandler

        Select Case device

            Case 1

                If Preferences.SfPIOGrid1(index, SfPIOGrid_IntervalColumn).Text = "Hold" Then
                    GPOIntervalDevice1(index) = 0 'd.h. unendlich langsames Blinken bzw. kein Blinken
                    If GPOIsActiveDevice1(index) = True Then
                        ' The Invert column is read through CellValue and CBool as a checkbox.
                        ' When it is checked, the line's on level is False instead of True.
                        If CBool(Preferences.SfPIOGrid1(index, SfPIOGrid_InvertColumn).CellValue) = False Then
                            SetSingleGPOLine(1, index, True)
                        Else
                            SetSingleGPOLine(1, index, False)
                        End If
                    End If

                ElseIf Preferences.SfPIOGrid1(index, SfPIOGrid_IntervalColumn).Text <> "-" And _
                       Preferences.SfPIOGrid1(index, SfPIOGrid_IntervalColumn).Text <> "" Then

                    GPOIntervalDevice1(index) = CType(Preferences.SfPIOGrid1(index, SfPIOGrid_IntervalColumn).Text, Integer)
                End If

            Case 2
                If Preferences.SfPIOGrid2(index, SfPIOGrid_IntervalColumn).Text = "Hold" Then
                    GPOIntervalDevice2(index) = 0 'd.h. unendlich langsames Blinken bzw. kein Blinken
                    If GPOIsActiveDevice2(index) = True Then
                        If CBool(Preferences.SfPIOGrid2(index, SfPIOGrid_InvertColumn).CellValue) = False Then
                            SetSingleGPOLine(2, index, True)
                        Else
                            SetSingleGPOLine(2, index, False)
                        End If
                    End If

                ElseIf Preferences.SfPIOGrid2(index, SfPIOGrid_IntervalColumn).Text <> "-" And _
                       Preferences.SfPIOGrid2(index, SfPIOGrid_IntervalColumn).Text <> "" Then

                    GPOIntervalDevice2(index) = CType(Preferences.SfPIOGrid2(index, SfPIOGrid_IntervalColumn).Text, Integer)
                End If

            Case 3

                If Preferences.SfPIOGrid3(index, SfPIOGrid_IntervalColumn).Text = "Hold" Then
                    GPOIntervalDevice3(index) = 0 'd.h. unendlich langsames Blinken bzw. kein Blinken
                    If GPOIsActiveDevice3(index) = True Then
                        If CBool(Preferences.SfPIOGrid3(index, SfPIOGrid_InvertColumn).CellValue) = False Then
                            SetSingleGPOLine(3, index, True)
                        Else
                            SetSingleGPOLine(3, index, False)
                        End If
                    End If

                ElseIf Preferences.SfPIOGrid3(index, SfPIOGrid_IntervalColumn).Text <> "-" And _
                       Preferences.SfPIOGrid3(index, SfPIOGrid_IntervalColumn).Text <> "" Then

                    GPOIntervalDevice3(index) = CType(Preferences.SfPIOGrid3(index, SfPIOGrid_IntervalColumn).Text, Integer)
                End If
            Case Else

        End Select
        Exit Sub

' Every runtime error in this routine ends here. A message box is shown in the UI language and the
' routine returns, so the caller continues without knowing that the value was not stored.
ErrorHandler:
        If UILanguage = "english" Then
            MessageBox.Show("Error in 'GPIO.SetIntervalTimes'", "GPIO Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Fehler in 'GPIO.SetIntervalTimes'", "GPIO Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    ''' <summary>
    ''' Works like SfPIOGrid_SetIntervalTimes, but the number is taken as seconds and stored as
    ''' milliseconds, and the active line is not driven on "Hold". There is no error handler here,
    ''' so a conversion error or a bad index goes to the caller. A device number other than 1..3
    ''' matches no case and changes nothing.
    ''' </summary>
    Public Sub SfPIOGrid_SetDurationTimes(device As Short, index As Integer)
        '---------------------------------------------------------------------
        ' This sub sets the new duration values which will then be set
        ' to the LPT- or USB parallelport when the function setting the pins starts
        '----------------------------------------------------------------------------


        Select Case device

            Case 1

                If Preferences.SfPIOGrid1(index, SfPIOGrid_DurationColumn).Text = "Hold" Then
                    GPODurationDevice1(index) = 0 'd.h. unendlich lange eingeschaltet
                ElseIf Preferences.SfPIOGrid1(index, SfPIOGrid_DurationColumn).Text <> "-" And _
                       Preferences.SfPIOGrid1(index, SfPIOGrid_DurationColumn).Text <> "" Then
                    ' For example, a cell reading "30" becomes 30 * 1000 = 30000 ms in
                    ' GPODurationDevice1(index).
                    GPODurationDevice1(index) = CType(Preferences.SfPIOGrid1(index, SfPIOGrid_DurationColumn).Text, Integer) * 1000
                End If

            Case 2
                If Preferences.SfPIOGrid2(index, SfPIOGrid_DurationColumn).Text = "Hold" Then
                    GPODurationDevice2(index) = 0 'd.h. unendlich lange eingeschaltet
                ElseIf Preferences.SfPIOGrid2(index, SfPIOGrid_DurationColumn).Text <> "-" And _
                       Preferences.SfPIOGrid2(index, SfPIOGrid_DurationColumn).Text <> "" Then
                    GPODurationDevice2(index) = CType(Preferences.SfPIOGrid2(index, SfPIOGrid_DurationColumn).Text, Integer) * 1000
                End If

            Case 3
                If Preferences.SfPIOGrid3(index, SfPIOGrid_DurationColumn).Text = "Hold" Then
                    GPODurationDevice3(index) = 0 'd.h. unendlich lange eingeschaltet
                ElseIf Preferences.SfPIOGrid3(index, SfPIOGrid_DurationColumn).Text <> "-" And _
                       Preferences.SfPIOGrid3(index, SfPIOGrid_DurationColumn).Text <> "" Then
                    GPODurationDevice3(index) = CType(Preferences.SfPIOGrid3(index, SfPIOGrid_DurationColumn).Text, Integer) * 1000
                End If


        End Select


    End Sub

End Module
