' Builds the main form: it applies the skin file from the application folder if that file exists,
' otherwise passes a notice to Main.DP, then hosts the audio control and calls Add_Handlers.
Imports System.Xml.Serialization

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public ADJS As New AudioDjStudio.AudioDjStudio
    Public Refresh_T3_Interface As Boolean = True
    Dim AltF4_pressed As Boolean = False

    Public Sub New()
        InitializeComponent()
        If File_ReadWrite.FileExists(Main.ApplicationPath & "\AppSkin.vssf") Then
            VisualStyler1.LoadVisualStyle(Main.ApplicationPath & "\AppSkin.vssf")
        Else
            Main.DP("Skin Datei nicht vorhanden!")
        End If
        Me.Controls.Add(ADJS)
        Add_Handlers()
    End Sub

End Class
