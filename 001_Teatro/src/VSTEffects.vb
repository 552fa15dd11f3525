Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Exception

''' <summary>
''' Every routine here is public at module level, so callers reach it without an instance; effects
''' are addressed by a channel and slot pair, both passed as Short.
''' </summary>
Module VSTEffects

#Region "Subs and Functions"

    Public Sub LoadVSTEffectManually(ByVal channel As Short, ByVal slot As Short)

    End Sub

    Public Sub LoadVSTEffect(ByVal filepath As String, ByVal channel As Short, ByVal slot As Short)

    End Sub

    Public Sub RemoveVSTEffect(ByVal channel As Short, ByVal slot As Short)
    End Sub

    Public Sub EditVSTEffect(ByVal channel As Short, ByVal slot As Short)
    End Sub

    Public Sub ActivateVSTEffect(ByVal channel As Short, ByVal slot As Short, ByVal state As Boolean)

    End Sub

    ''' <summary>
    ''' Returns an empty string whatever directory is passed, so callers receive "" as the path.
    ''' </summary>
    Public Function LoadVSTDialog(ByVal directory As String) As String

        Return ""

    End Function

#Region "Get VST Effect Name"
    ''' <summary>
    ''' Returns an empty string for every channel and slot, so a caller gets "" rather than Nothing.
    ''' </summary>
    Public Function GetVSTNameInfo(ByVal channel As Short, ByVal slot As Short) As String

        Return ""

    End Function
#End Region

#End Region

End Module
