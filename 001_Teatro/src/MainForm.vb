Option Explicit On 
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Membervariable für Komponentenliste
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any method with a Handles clause on this field is wired to whatever
    ''' menu item is assigned here, and reassigning the field moves those handlers to the new item.
    ''' </summary>
    Friend WithEvents ctxCueList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMidiMatrix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxRangeEditor As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each swap field raises its own events, so a handler must name every one of these fields it
    ''' should answer.
    ''' </summary>
    Friend WithEvents mnuSwapWithPreviousChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapWithNextChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSwapWithPreviousChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSwapWithNextChannel As System.Windows.Forms.ToolStripMenuItem

    'Variables

End Class
