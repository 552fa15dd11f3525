Option Strict On
Imports AudioSoundEditor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AudioEditor
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox

#Region "Fields & Properties: Editor"

    'results of the selectors ...

    Private ASE_DisplayRangeRequired As Boolean         ' True when Editor mus Switch from FULL to RANGE-Display
#End Region

#Region "Fields & Properties: WaveAnalyzer"
    Private ASE_WaveAnalyzerFontName As System.Drawing.Font

    ''' <summary>
    ''' Int16 limits each identifier to the range -32768 to 32767. Because these are Public, they
    ''' can also be read and set from outside the form.
    ''' </summary>
    Public UID_RangeStart As Int16                      ' Unique identifier for a Vertical LIne indicating the RangeStart
    Public UID_RangeEnd As Int16                        ' Unique identifier for a Vertical LIne indicating the RangeEnd
    Public UID_PlaybackCursor As Int16                  ' Unique identifier for a Vertical LIne indicating the Playback Cursor
    Private UID_CueInPoint As Int16                     ' Unique identifier for a Vertical LIne indicating the CueIn for CueListFiles

    Private BuddyFont As Font

#End Region
End Class
