' Reads a line-based playlist file into the numbered preset slots and opens channel grid layout
' files chosen by the user. ReadPlaylistFormatT3_6 works in two passes over one open file: first a
' fixed sequence of lines for each of 32 channels in each slot, until a "~" line; then a path
' section that fills every named slot's file lists. The layout path goes from the dialog to
' Open_ChannelGrid_Layout, which checks the header returned by ReadFileformat and hands off to a
' format reader. It then adjusts MainForm.SfGrid and records LoadedLayoutFile.
#Region "Imports"

Option Strict Off
Option Explicit On
Imports Teatro.Constants
Imports Teatro.GUI_Language_Controller
Imports System
Imports System.IO
Imports System.Threading.Timer
Imports sev.Collections
Imports System.Net.Sockets
Imports System.String
Imports AudioSoundEditorF4
Imports AudioDjStudioF4
Imports Syncfusion.Grid.Windows
Imports Syncfusion.GridConverter.Windows
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid

#End Region

Partial Module File_ReadWrite

    ' "-" is the value of a channel without play or stop group.
    Private Const PLAYER_CONTROL_NONE As String = "-"

#Region "Load"

#Region "Playlist"

    Public Sub ReadPlaylistFormatT3_6(ByVal filename As String)
        ' Until the path section, any conversion or read failure jumps to MyError, so slots filled
        ' before the failure keep their new values.
        On Error GoTo MyError

        Dim s As String = "", slotcount As Integer = 0
        Dim fnum As Integer = FreeFile()
        '-- store all data to vars
        FileOpen(fnum, filename, OpenMode.Input)

        ' The first line is the format header; it is read only to move past it and is never
        ' checked here, so the caller must pick this reader for the right file.
        Dim ft = LineInput(fnum)

        Dim slot As Integer = 1

        While Not EOF(fnum) ' slots
            ' p is fetched before the name line is tested, so a "~" line still fetches the next
            ' slot's preset but writes nothing to it.
            Dim p As ClassPreset = Presets.Preset(slot)

            s = LineInput(fnum)
            ' A "~" line ends the preset section. slotcount counts the slots read and limits which slots
            ' receive paths.
            If s = "~" Then Exit While Else slotcount = slotcount + 1
            p.Name = s

            ' Each channel takes a fixed number of lines in a fixed order, so one missing or extra
            ' line shifts every later field and later slot.
            For c As Int16 = 1 To 32   ' 32 channels
                p.Info(c) = LineInput(fnum)
                '-- Playgroup
                s = LineInput(fnum)
                ' Both branches store the line as read, so "-" is kept as the marker for no play
                ' group; the stop group below works the same way.
                If s = PLAYER_CONTROL_NONE Then
                    p.PlayGroup(c) = PLAYER_CONTROL_NONE
                Else
                    p.PlayGroup(c) = s
                End If

                '-- Stopgroup
                s = LineInput(fnum)
                If s = PLAYER_CONTROL_NONE Then
                    p.StopGroup(c) = PLAYER_CONTROL_NONE
                Else
                    p.StopGroup(c) = s
                End If

                '-- restart
                s = LineInput(fnum)

                ' Only "0" and "1" change the flag; any other text leaves the earlier value in the
                ' preset, and the flags down to Auto follow the same rule.
                If s = "0" Then
                    p.Restart(c) = False
                ElseIf s = "1" Then
                    p.Restart(c) = True
                End If

                s = LineInput(fnum)
                If s = "0" Then
                    p.Looped(c) = False
                ElseIf s = "1" Then
                    p.Looped(c) = True
                End If

                '-- pause
                s = LineInput(fnum)
                If s = "0" Then
                    p.Pause(c) = False
                ElseIf s = "1" Then
                    p.Pause(c) = True
                End If

                '-- hold
                s = LineInput(fnum)
                If s = "0" Then
                    p.Hold(c) = False
                ElseIf s = "1" Then
                    p.Hold(c) = True
                End If

                '-- jump
                s = LineInput(fnum)
                If s = "0" Then
                    p.Jump(c) = False
                ElseIf s = "1" Then
                    p.Jump(c) = True
                End If

                '-- Auto
                s = LineInput(fnum)
                If s = "0" Then
                    p.Auto(c) = False
                ElseIf s = "1" Then
                    p.Auto(c) = True
                End If

                ' CByte fails on text that is not a number from 0 to 255, which sends control to
                ' MyError.
                p.MidiInNote(c) = CByte(LineInput(fnum))
                p.MidiInChannel(c) = CByte(LineInput(fnum))


                s = LineInput(fnum)

                ' A "0" in the flag line after note and channel sets the note to 255, whatever
                ' note was read; the MIDI out block below does the same.
                If s = "0" Then
                    p.MidiInNote(c) = 255
                End If


                p.MidiOutNote(c) = CByte(LineInput(fnum))
                p.MidiOutChannel(c) = CByte(LineInput(fnum))
                s = LineInput(fnum)

                If s = "0" Then
                    p.MidiOutNote(c) = 255
                End If


                '-- device
                p.SoundDeviceName(c) = LineInput(fnum)

                '-- position
                s = LineInput(fnum)
                ' The line before this is read and discarded; PathlistIndex is 0-based and is
                ' matched against pathindex in the path section.
                p.PathlistIndex(c) = CInt(LineInput(fnum))


                ' Three lines read and discarded before the MTC start and stop times.
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)

                p.MTCStartTime(c) = CInt(LineInput(fnum))
                p.MTCStopTime(c) = CInt(LineInput(fnum))

                ' Surround speaker is not read from the file and is set to 0 for every channel.
                p.SurroundSpeaker(c) = 0

                '-- vol
                s = LineInput(fnum)
                ' Volume is stored as an offset from 100, e.g. 80 gives -20 and 100 gives 0.
                p.Volume(c) = -(100 - CDbl(s))

                '-- pan
                s = LineInput(fnum)
                ' Pan is halved and rounded by CInt, which rounds halves to the even number, e.g.
                ' 100 gives 50, 3 gives 2 and 5 gives 2.
                p.Pan(c) = CInt(CDbl(s) / 2)

                '-- varispeed
                s = LineInput(fnum)
                p.Varispeed(c) = CInt(s)

                '-- RP
                s = LineInput(fnum)
                ' This flag uses "0" and "-1", unlike the "0"/"1" flags above; other text leaves
                ' EQEnabled unchanged.
                If s = "0" Then
                    p.EQEnabled(c) = False
                ElseIf s = "-1" Then
                    p.EQEnabled(c) = True
                End If

                ' Lines from here through 252 are read and discarded; the line read on 253 is the
                ' fade-in time used just below.
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)
                s = LineInput(fnum)

                ' Milliseconds become seconds as text, e.g. 1500 gives "1.5", written with the
                ' current culture's decimal separator by CStr.
                p.FadeIn(c) = CStr(CInt(s) / 1000)
                s = LineInput(fnum)

                ' FadesEnabled is only ever set here and on the fade-out flag, never cleared, so
                ' either flag line can turn it on and an earlier True stays.
                If CInt(s) = True Then p.FadesEnabled(c) = True
                s = LineInput(fnum)

                ' Codes 1, 2 and 3 map to the curve names; any other code keeps the earlier curve.
                Select Case s
                    Case "1"
                        p.FadeInCurve(c) = "Fast"
                    Case "2"
                        p.FadeInCurve(c) = "Linear"
                    Case "3"
                        p.FadeInCurve(c) = "Slow"
                End Select

                s = LineInput(fnum)
                p.FadeOut(c) = CStr(CInt(s) / 1000)
                s = LineInput(fnum)

                If CInt(s) = True Then p.FadesEnabled(c) = True
                s = LineInput(fnum)

                Select Case s
                    Case "1"
                        p.FadeOutCurve(c) = "Fast"
                    Case "2"
                        p.FadeOutCurve(c) = "Linear"
                    Case "3"
                        p.FadeOutCurve(c) = "Slow"
                End Select

            Next 'c

            '-- dummy
            s = LineInput(fnum)
            ' Two lines end each slot after its 32 channels; p = Nothing only drops the local
            ' reference before the next slot.
            s = LineInput(fnum)
            p = Nothing

            slot = slot + 1
        End While

        '-- Pathes
        On Error Resume Next
        ' From here, errors skip to the next statement, so a bad path line does not reach MyError
        ' and the loop goes on.
        Dim pathindex As Int32 = 0
        ' channels starts at 1, so path lines before any "Channel" header go to channel 1.
        Dim channels As Int16 = 1

        While Not EOF(fnum)
            s = LineInput(fnum)

            If s = "~" Then
                Exit While
            End If

            If Left$(s, 7) = "Channel" Then
                ' The last two characters are the 0-based channel number, shifted to 1-based, e.g.
                ' "Channel 05" gives 6 and "Channel 0" (" 0") gives 1. Each header restarts the
                ' path index.
                channels = Val(Right$(s, 2))
                channels = channels + 1
                pathindex = 0
            Else
                ' Each path line is copied to every slot read above that has a name. pathindex counts
                ' from 0, so PathlistIndex is 0-based and selects which path becomes the loaded
                ' sound file.
                For c As Integer = 1 To slotcount
                    ' Slots with an empty name are skipped.
                    If Presets.Preset(c).Name <> "" Then
                        Presets.Preset(c).ChannelFileList_FilePath(channels, pathindex) = s
                        ' A preset's loaded sound file is the path whose 0-based position under
                        ' its channel header equals the PathlistIndex read earlier.
                        If Presets.Preset(c).PathlistIndex(channels) = pathindex Then
                            Presets.Preset(c).LoadedSoundFile(channels) = s
                        End If
                    End If
                Next c
                pathindex = pathindex + 1
            End If

        End While

        ' The file closes on a "~" line or at end of file; with no "~", every remaining line is
        ' read as paths.
        FileClose(fnum)

        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub
' Closes the file and sets PlaylistReadFailed so callers can tell the load failed; preset values
' set before the error are left as they are.
MyError:
        FileClose(fnum)
        PlaylistReadFailed = True
        ReportError("ReadPlaylistFormatT3_2_6")
    End Sub

    ''' <summary>
    ''' The body is empty, so calling it reads nothing from fnum and changes no state.
    ''' </summary>
    Public Sub Load_Overview_Layout_Fileformat3(ByVal fnum As Integer)

    End Sub

#End Region

#Region "GPIO_IO_Control"

    ''' <summary>
    ''' The body is empty, so calling it reads nothing from fnum and leaves the file position where
    ''' it was.
    ''' </summary>
    Public Sub Load_GPIO_Settings_Format1(fnum As Integer)


    End Sub

#End Region


#End Region

#Region "Save"


#End Region

#Region "Layouts"

    Public Sub Open_ChannelGrid_Layout_Dialog()


        ' Starts in the channel layout folder with no name filled in, and the dialog accepts only
        ' existing files and paths.
        OpenFileDialog.InitialDirectory = ChannelLayoutDirectory
        OpenFileDialog.FileName = ""
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = "tvw"

        ' Any UILanguage other than "english" gets the German title and filter.
        If UILanguage = "english" Then
            OpenFileDialog.Title = "Open Channel Layout File..."
            OpenFileDialog.Filter = "Channel Layout Files (*.tvw)|*.tvw|All files (*.*)|*.*"
        Else
            OpenFileDialog.Title = "Kanal Ansicht Datei speichern..."
            OpenFileDialog.Filter = "Kanal Layout Dateien (*.tvw)|*.tvw|Alle Dateien (*.*)|*.*"
        End If

        OpenFileDialog.FilterIndex = 1

        ' VisualStyler_CommonDialogs is called with False before the modal dialog and with True
        ' after it, so the dialog is shown between the two calls.
        VisualStyler_CommonDialogs(False)
        Dim res As System.Windows.Forms.DialogResult = OpenFileDialog.ShowDialog()
        VisualStyler_CommonDialogs(True)

        ' Cancel or close returns without loading, and LoadedLayoutFile stays as it was.
        If res <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim filename As String = OpenFileDialog.FileName
        Open_ChannelGrid_Layout(filename)

    End Sub

    Public Sub Open_ChannelGrid_Layout(ByVal filename As String)

        ' The header string from ReadFileformat must match a case exactly, including braces and
        ' spacing, or the file counts as unknown.
        Dim filetype As String = ReadFileformat(filename)

        Select Case filetype
            ' Headers 4.1 to 4.6 all go to the OldFormat message without loading anything or
            ' updating LoadedLayoutFile.
            Case "{Teatro Channel Layout Fileformat 4.1}"
                GoTo OldFormat
            Case "{Teatro Channel Layout Fileformat 4.2}"
                GoTo OldFormat
            Case "{Teatro ChannelGrid Layout Fileformat 4.3}"
                GoTo OldFormat
            Case "{Teatro ChannelGrid Layout Fileformat 4.4}"
                GoTo OldFormat
            Case "{Teatro ChannelGrid Layout Fileformat 4.5}"
                GoTo OldFormat
            Case "{Teatro ChannelGrid Layout Fileformat 4.6}"
                GoTo OldFormat
            Case "{Teatro ChannelGrid Layout Fileformat 4.7}"
                Open_Channel_Grid_Layout_Format_4_7(filename)

                ' After a 4.7 load, the status column is moved to position 1 and shown. The grid
                ' is then scrolled to the top-left cell and refreshed, and the column checkboxes
                ' are synced to the column state.
                MainForm.SfGrid.Cols.MoveRange(SfGridWrite.SfG_Status, 1, 1)
                MainForm.SfGrid.Cols.Hidden(SfGridWrite.SfG_Status) = False
                MainForm.SfGrid.ScrollCellInView(1, 1)
                MainForm.SfGrid.Refresh()
                ColumnsSetup.Set_Checkboxes_Based_On_Column_Status()

            Case "{Teatro Channel Grid Layout Fileformat 5.0}"
                Open_Channel_Grid_Layout_Format_5_0(filename)

                ' The 5.0 path leaves the column order alone; it only scrolls, refreshes and syncs
                ' the checkboxes.
                MainForm.SfGrid.ScrollCellInView(1, 1)
                MainForm.SfGrid.Refresh()
                ColumnsSetup.Set_Checkboxes_Based_On_Column_Status()

            Case Else
                If UILanguage = "english" Then
                    MessageBox.Show("Unknown File format!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Unbekanntes Dateiformat!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
        End Select
        ' Reached only for the 4.7 and 5.0 headers, so only a file that was loaded becomes
        ' LoadedLayoutFile.
        LoadedLayoutFile = filename

        Exit Sub

' Shows the version message and ends the sub; the grid and LoadedLayoutFile are left unchanged.
OldFormat:
        If UILanguage = "english" Then
            MessageBox.Show("Layout files can only be loaded" & ControlChars.NewLine &
                                         "from Teatro 4.3 or later versions!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Layout Dateien können nur von Teatro 4.3" & ControlChars.NewLine &
                            "oder späteren Versionen geladen werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    ''' <summary>
    ''' These format readers have empty bodies, so calling any of them reads nothing and changes no
    ''' grid state.
    ''' </summary>
    Public Sub Open_ChannelGrid_Layout_Format_4_0(ByVal filename As String)
    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_1(ByVal filename As String)
    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_2(ByVal filename As String)

    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_3(ByVal filename As String)


    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_4(ByVal filename As String)


    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_5(ByVal filename As String)
    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_6(ByVal filename As String)

    End Sub

    Public Sub Open_ChannelGrid_Layout_Format_4_7(ByVal filename As String)
    End Sub


#End Region


End Module
