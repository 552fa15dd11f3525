' Holds every setting of one preset: a name, per-channel playback, fade, group, MIDI, MTC, EQ, VST
' and GPIO settings for channel indices 0 to 64, a cue list and a file list per channel, and
' preset-wide GPIO port directions and line settings for three devices. Each setting lives in its
' own array indexed by channel, and the public properties read or write one element of those
' arrays. The constructor calls Initialize, which allocates every array, so no property can be
' used before it has run. Reset_SingleChannel and Reset_ChannelFileList later restore defaults for
' a range of channels in place. Only the file lists and VST parameter lists change size after
' Initialize: through the Redim methods or, for file paths, by writing past the end.
Option Strict On
Option Explicit On

Public Class ClassPreset

    ''' <summary>
    ''' One channel's cue list, kept as parallel arrays: entry B of every array describes the same
    ''' cue. Initialize gives each array upper bound 21 (22 slots) and writes defaults into entries
    ''' 0 to 20.
    ''' </summary>
    Private Structure cCueList
        ' cue list

        Dim pCueTime() As Integer
        Dim pCueFunction() As String
        Dim pCueParameter1() As String
        Dim pCueParameter2() As String
        Dim pCueParameter3() As String
        Dim pAutoCue() As String
        Dim pCueActive() As Boolean

    End Structure

    ''' <summary>
    ''' One channel's file list. pFilePath(i) and pFileIsOnline(i) describe the same file, so every
    ''' method that resizes one array resizes the other to the same bound.
    ''' </summary>
    Private Structure cPathList
        Dim pFilePath() As String
        Dim pFileIsOnline() As Boolean
    End Structure

    ''' <summary>
    ''' Wraps a Single array so each channel can hold a VST parameter list of its own length.
    ''' Redim_VSTParameterList sizes it and the VSTnParameterList properties read and write it.
    ''' </summary>
    Private Structure cVSTParams
        Dim pVSTParams() As Single
    End Structure

    ''' <summary>
    ''' Preset name. Initialize sets it to "-", and neither reset method changes it.
    ''' </summary>
    Private pName As String

    ' info about sound devices
    Private pSoundDeviceNumber() As Integer
    ''' <summary>
    ''' Read and written through IsCaption, which is the class's default property.
    ''' </summary>
    Private pIsCaption() As Boolean
    Private pInfo() As String

    ' preset sound data per channel
    Private pLoadedSoundFile() As String
    ''' <summary>
    ''' Initialize allocates each per-channel array below with upper bound 64, so channel indices
    ''' run from 0 to 64. The properties do not check the index, so a value outside that range
    ''' raises IndexOutOfRangeException.
    ''' </summary>
    Private pPathlistIndex() As Integer
    Private pSoundDeviceName() As String
    Private pSurroundSpeaker() As Integer
    Private pCueInPoint() As Integer
    ''' <summary>
    ''' Starts at Audio.DefaultChannelVolume on every channel rather than at zero.
    ''' </summary>
    Private pVolume() As Single
    Private pPan() As Integer
    Private pVarispeed() As Integer
    Private pRangeStart() As Integer
    Private pRangeEnd() As Integer
    Private pRangeEnabled() As Boolean
    ''' <summary>
    ''' Fade settings are stored as strings. Fade times default to "-" and curves default to
    ''' "Linear".
    ''' </summary>
    Private pFadeIn() As String
    Private pFadeInCurve() As String
    Private pFadeOut() As String
    Private pFadeOutCurve() As String
    Private pFadesEnabled() As Boolean
    Private pRestart() As Boolean
    Private pLooped() As Boolean
    Private pPause() As Boolean
    Private pHold() As Boolean
    Private pJump() As Boolean
    Private pAuto() As Boolean
    ''' <summary>
    ''' Play and stop group names default to "-".
    ''' </summary>
    Private pPlayGroup() As String
    Private pStopGroup() As String

    ' midi
    Private pMidiInNote() As Byte
    ''' <summary>
    ''' MIDI notes default to 255, the Byte maximum, and MIDI channels default to 1. Both matrices
    ''' default to a string made only of "0" characters.
    ''' </summary>
    Private pMidiInChannel() As Byte
    Private pMidiOutNote() As Byte
    Private pMidiOutChannel() As Byte
    Private pMidiInMatrix() As String
    Private pMidiOutMatrix() As String
    Private pMidiEnabled() As Boolean

    ' mtc
    Private pMTCStartTime() As Integer
    ''' <summary>
    ''' MTC start and stop times are plain integers that default to 0. The enable flag is kept apart
    ''' from them.
    ''' </summary>
    Private pMTCStopTime() As Integer
    Private pMTCEnabled() As Boolean

    ' gpio
    Private pPIOEnabled() As Boolean

    ''' <summary>
    ''' Four-band EQ. All gains start at 0; frequencies start at 10000, 4000, 1000 and 100 from the
    ''' high band down; every bandwidth starts at 24.
    ''' </summary>
    Private pEQEnabled() As Boolean
    Private pEQHighGain() As Single
    Private pEQLoMidGain() As Single
    Private pEQHiMidGain() As Single
    Private pEQLowGain() As Single
    Private pEQHighFrequency() As Single
    Private pEQHighBandwidth() As Single
    Private pEQHiMidFrequency() As Single
    Private pEQHiMidBandwidth() As Single
    Private pEQLoMidFrequency() As Single
    Private pEQLoMidBandwidth() As Single
    Private pEQLowFrequency() As Single
    Private pEQLowBandwidth() As Single

    ' vst
    Private pVST1Enabled() As Boolean
    ''' <summary>
    ''' First of two VST slots with the same layout. The parameter values themselves are kept in
    ''' pVST1ParameterValues. The count stored here is a separate number that no method in this
    ''' class keeps equal to that list's length.
    ''' </summary>
    Private pVST1PathInfo() As String
    Private pVST1ParameterCount() As Short
    Private pVST1CurrentProgram() As Short

    ''' <summary>
    ''' Second VST slot. It is stored and reset exactly like slot 1 and is chosen by vst_slot = 2 in
    ''' the list methods.
    ''' </summary>
    Private pVST2Enabled() As Boolean
    Private pVST2PathInfo() As String
    Private pVST2ParameterCount() As Short
    Private pVST2CurrentProgram() As Short

    ' global gpio settings
    Private pPIODirectionDevice1Port1 As String
    ''' <summary>
    ''' Port directions are preset-wide: three ports for each of three devices, not indexed by
    ''' channel. Each defaults to "-".
    ''' </summary>
    Private pPIODirectionDevice1Port2 As String
    Private pPIODirectionDevice1Port3 As String
    Private pPIODirectionDevice2Port1 As String
    Private pPIODirectionDevice2Port2 As String
    Private pPIODirectionDevice2Port3 As String
    Private pPIODirectionDevice3Port1 As String
    Private pPIODirectionDevice3Port2 As String
    Private pPIODirectionDevice3Port3 As String

    ' preset gpio data
    Private pPIOFunctionDevice1Line() As String
    Private pPIOFunctionDevice2Line() As String
    Private pPIOFunctionDevice3Line() As String
    Private pPIOInvertDevice1Line() As Boolean
    Private pPIOInvertDevice2Line() As Boolean
    Private pPIOInvertDevice3Line() As Boolean
    Private pPIOIntervalDevice1Line() As String
    Private pPIOIntervalDevice2Line() As String
    Private pPIOIntervalDevice3Line() As String
    Private pPIODurationDevice1Line() As String
    Private pPIODurationDevice2Line() As String
    Private pPIODurationDevice3Line() As String

    ''' <summary>
    ''' One active flag per GPIO device. They are preset-wide and start as False.
    ''' </summary>
    Private pPIOActive1 As Boolean
    Private pPIOActive2 As Boolean
    Private pPIOActive3 As Boolean


    ' preset filelist
    Private pChannelFileList(64) As cPathList

    ' preset cuelist
    Private pChannelCueList(64) As cCueList


    ' vst
    Private pVST1ParameterValues(64) As cVSTParams
    ''' <summary>
    ''' Both outer arrays have 65 fixed slots. Initialize and Reset_SingleChannel replace each
    ''' slot's inner array with a single zero element.
    ''' </summary>
    Private pVST2ParameterValues(64) As cVSTParams

    ''' <summary>
    ''' Runs Initialize so every array exists before any property is touched.
    ''' </summary>
    Sub New()

        ' Constructor ...
        Initialize()

    End Sub

    ''' <summary>
    ''' Allocates and fills every array with defaults. Calling it again later throws away all
    ''' channel, cue, file-list, VST and GPIO settings of the preset, because each array is created
    ''' anew rather than edited.
    ''' </summary>
    Public Sub Initialize()

        ' initializes class variables

        Dim A As Short
        ' Indexes cue-list entries inside each channel.
        Dim B As Short

        pName = "-"

        ' In VB, ReDim takes an upper bound, so (64) yields 65 elements, indices 0 to 64.
        ReDim pSoundDeviceNumber(64)
        ReDim pIsCaption(64)
        ReDim pInfo(64)

        ReDim pLoadedSoundFile(64)
        ReDim pPathlistIndex(64)
        ReDim pSoundDeviceName(64)
        ReDim pSurroundSpeaker(64)
        ReDim pVolume(64)
        ReDim pPan(64)
        ReDim pVarispeed(64)
        ReDim pRangeStart(64)
        ReDim pRangeEnd(64)
        ReDim pRangeEnabled(64)
        ReDim pFadeIn(64)
        ReDim pFadeInCurve(64)
        ReDim pFadeOut(64)
        ReDim pFadeOutCurve(64)
        ReDim pFadesEnabled(64)
        ReDim pRestart(64)
        ReDim pLooped(64)
        ReDim pPause(64)
        ReDim pHold(64)
        ReDim pJump(64)
        ReDim pAuto(64)
        ReDim pPlayGroup(64)
        ReDim pStopGroup(64)
        ReDim pCueInPoint(64)

        ReDim pMidiInNote(64)
        ReDim pMidiInChannel(64)
        ReDim pMidiOutNote(64)
        ReDim pMidiOutChannel(64)
        ReDim pMidiInMatrix(64)
        ReDim pMidiOutMatrix(64)
        ReDim pMidiEnabled(64)

        ReDim pMTCStartTime(64)
        ReDim pMTCStopTime(64)
        ReDim pMTCEnabled(64)

        ReDim pPIOEnabled(64)

        ReDim pEQEnabled(64)
        ReDim pEQHighGain(64)
        ReDim pEQHiMidGain(64)
        ReDim pEQLoMidGain(64)
        ReDim pEQLowGain(64)
        ReDim pEQHighFrequency(64)
        ReDim pEQHighBandwidth(64)
        ReDim pEQHiMidFrequency(64)
        ReDim pEQHiMidBandwidth(64)
        ReDim pEQLoMidFrequency(64)
        ReDim pEQLoMidBandwidth(64)
        ReDim pEQLowFrequency(64)
        ReDim pEQLowBandwidth(64)


        ReDim pVST1Enabled(64)
        ReDim pVST1PathInfo(64)
        ReDim pVST1CurrentProgram(64)
        ReDim pVST1ParameterCount(64)

        ReDim pVST2Enabled(64)
        ReDim pVST2PathInfo(64)
        ReDim pVST2CurrentProgram(64)
        ReDim pVST2ParameterCount(64)


        ' Upper bound 24 gives 25 elements. Lines are addressed 1 to 24 by the loop further down.
        ReDim pPIOFunctionDevice1Line(24)
        ReDim pPIOFunctionDevice2Line(24)
        ReDim pPIOFunctionDevice3Line(24)
        ReDim pPIOInvertDevice1Line(24)
        ReDim pPIOInvertDevice2Line(24)
        ReDim pPIOInvertDevice3Line(24)
        ReDim pPIOIntervalDevice1Line(24)
        ReDim pPIOIntervalDevice2Line(24)
        ReDim pPIOIntervalDevice3Line(24)
        ReDim pPIODurationDevice1Line(24)
        ReDim pPIODurationDevice2Line(24)
        ReDim pPIODurationDevice3Line(24)

        ' Writes the defaults one channel at a time. Reset_SingleChannel repeats the same values,
        ' so a default changed here must be changed there as well.
        For A = 0 To 64
            pSoundDeviceNumber(A) = 0
            pIsCaption(A) = False
            pInfo(A) = ""

            pLoadedSoundFile(A) = "-"
            pPathlistIndex(A) = 0
            pSoundDeviceName(A) = "-"
            pSurroundSpeaker(A) = 0
            pVolume(A) = Audio.DefaultChannelVolume
            pPan(A) = 0
            pVarispeed(A) = 0
            pRangeStart(A) = 0
            pRangeEnd(A) = 0
            pRangeEnabled(A) = False
            pFadeIn(A) = "-"
            pFadeInCurve(A) = "Linear"
            pFadeOut(A) = "-"
            pFadeOutCurve(A) = "Linear"
            pFadesEnabled(A) = False
            pRestart(A) = False
            pLooped(A) = False
            pPause(A) = False
            pHold(A) = False
            pJump(A) = False
            pAuto(A) = False
            pPlayGroup(A) = "-"
            pStopGroup(A) = "-"
            pCueInPoint(A) = 0

            pMidiEnabled(A) = False
            ' 255 is also the value Reset_SingleChannel writes back for both MIDI notes.
            pMidiInNote(A) = 255
            pMidiInChannel(A) = 1
            pMidiOutNote(A) = 255
            pMidiOutChannel(A) = 1
            pMidiInMatrix(A) = "00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
            pMidiOutMatrix(A) = "00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"

            pMTCEnabled(A) = False
            pMTCStartTime(A) = 0
            pMTCStopTime(A) = 0

            pPIOEnabled(A) = False

            pEQEnabled(A) = False
            pEQHighGain(A) = 0
            pEQHiMidGain(A) = 0
            pEQLoMidGain(A) = 0
            pEQLowGain(A) = 0
            ' These frequency and bandwidth defaults are written per band. Gains stay at 0, so the
            ' EQ starts flat even once EQEnabled is set.
            pEQHighFrequency(A) = 10000
            pEQHighBandwidth(A) = 24
            pEQHiMidFrequency(A) = 4000
            pEQHiMidBandwidth(A) = 24
            pEQLoMidFrequency(A) = 1000
            pEQLoMidBandwidth(A) = 24
            pEQLowFrequency(A) = 100
            pEQLowBandwidth(A) = 24

            pVST1Enabled(A) = False
            pVST1PathInfo(A) = ""
            pVST1ParameterCount(A) = 0
            pVST1CurrentProgram(A) = 0


            pVST2Enabled(A) = False
            pVST2PathInfo(A) = ""
            pVST2ParameterCount(A) = 0
            pVST2CurrentProgram(A) = 0

            ' After this the list has one element, not zero, so VSTParameterListCount reports 1
            ' for a channel whose list was never sized.
            ReDim pVST1ParameterValues(A).pVSTParams(0)
            pVST1ParameterValues(A).pVSTParams(0) = 0

            ReDim pVST2ParameterValues(A).pVSTParams(0)
            pVST2ParameterValues(A).pVSTParams(0) = 0


            ' Upper bound 21 gives 22 slots. The loop below fills entries 0 to 20 with "-", empty
            ' strings, 0 and False.
            ReDim pChannelCueList(A).pCueTime(21)
            ReDim pChannelCueList(A).pCueFunction(21)
            ReDim pChannelCueList(A).pCueParameter1(21)
            ReDim pChannelCueList(A).pCueParameter2(21)
            ReDim pChannelCueList(A).pCueParameter3(21)
            ReDim pChannelCueList(A).pAutoCue(21)
            ReDim pChannelCueList(A).pCueActive(21)

            For B = 0 To 20
                pChannelCueList(A).pCueTime(B) = 0
                pChannelCueList(A).pCueFunction(B) = "-"
                pChannelCueList(A).pCueParameter1(B) = ""
                pChannelCueList(A).pCueParameter2(B) = ""
                pChannelCueList(A).pCueParameter3(B) = ""
                pChannelCueList(A).pAutoCue(B) = "-"
                pChannelCueList(A).pCueActive(B) = False
            Next B


            ' The file list starts as a single empty, offline slot, so ChannelFileListCount
            ' returns 1 and not 0 for an unused channel.
            ReDim pChannelFileList(A).pFilePath(0)
            pChannelFileList(A).pFilePath(0) = ""
            ReDim pChannelFileList(A).pFileIsOnline(0)
            pChannelFileList(A).pFileIsOnline(0) = False


        Next A

        ' Global port directions sit outside the channel loop because they belong to the preset,
        ' not to a channel.
        pPIODirectionDevice1Port1 = "-"
        pPIODirectionDevice1Port2 = "-"
        pPIODirectionDevice1Port3 = "-"

        pPIODirectionDevice2Port1 = "-"
        pPIODirectionDevice2Port2 = "-"
        pPIODirectionDevice2Port3 = "-"

        pPIODirectionDevice3Port1 = "-"
        pPIODirectionDevice3Port2 = "-"
        pPIODirectionDevice3Port3 = "-"


        ' Starts at 1, so line index 0 in each GPIO array is never set here.
        For A = 1 To 24
            pPIOFunctionDevice1Line(A) = "-"
            pPIOFunctionDevice2Line(A) = "-"
            pPIOFunctionDevice3Line(A) = "-"

            pPIOInvertDevice1Line(A) = False
            pPIOInvertDevice2Line(A) = False
            pPIOInvertDevice3Line(A) = False

            pPIOIntervalDevice1Line(A) = "-"
            pPIOIntervalDevice2Line(A) = "-"
            pPIOIntervalDevice3Line(A) = "-"

            pPIODurationDevice1Line(A) = "-"
            pPIODurationDevice2Line(A) = "-"
            pPIODurationDevice3Line(A) = "-"

        Next A

        pPIOActive1 = False
        pPIOActive2 = False
        pPIOActive3 = False

    End Sub

    ''' <summary>
    ''' Empties the file lists of channels start_channel through end_channel inclusive. Each list is
    ''' left with one empty, offline slot, and no other channel setting changes. If start_channel is
    ''' greater than end_channel, the loop does nothing.
    ''' </summary>
    Public Sub Reset_ChannelFileList(ByVal start_channel As Short, ByVal end_channel As Short)

        ' resets channel file list
        Dim A As Short

        For A = start_channel To end_channel

            ' Both arrays are reset together so path and online flag keep the same bounds.
            ReDim pChannelFileList(A).pFilePath(0)
            pChannelFileList(A).pFilePath(0) = ""
            ReDim pChannelFileList(A).pFileIsOnline(0)
            pChannelFileList(A).pFileIsOnline(0) = False

        Next A


    End Sub

    ''' <summary>
    ''' Puts every per-channel setting of channels startchannel through endchannel inclusive back to
    ''' the values Initialize uses. This covers the cue list, file list and both VST parameter
    ''' lists. Name and the preset-wide GPIO settings are left as they are. It relies on Initialize
    ''' having allocated the per-channel arrays.
    ''' </summary>
    Public Sub Reset_SingleChannel(ByVal startchannel As Short, ByVal endchannel As Short)
        ' resets channel parameters

        Dim A As Short
        Dim B As Short

        For A = startchannel To endchannel

            pSoundDeviceNumber(A) = 0
            pIsCaption(A) = False
            pInfo(A) = ""

            pLoadedSoundFile(A) = "-"

            pPathlistIndex(A) = 0
            pSoundDeviceName(A) = "-"
            pSurroundSpeaker(A) = 0
            pVolume(A) = Audio.DefaultChannelVolume
            pPan(A) = 0
            pVarispeed(A) = 0
            pRangeStart(A) = 0
            pRangeEnd(A) = 0
            pRangeEnabled(A) = False
            pFadeIn(A) = "-"
            pFadeInCurve(A) = "Linear"
            pFadeOut(A) = "-"
            pFadeOutCurve(A) = "Linear"
            pFadesEnabled(A) = False
            pRestart(A) = False
            pLooped(A) = False
            pPause(A) = False
            pHold(A) = False
            pJump(A) = False
            pAuto(A) = False
            pPlayGroup(A) = "-"
            pStopGroup(A) = "-"
            pCueInPoint(A) = 0

            pMidiInNote(A) = 255
            pMidiInChannel(A) = 1
            pMidiOutNote(A) = 255
            pMidiOutChannel(A) = 1
            pMidiInMatrix(A) = "00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
            pMidiOutMatrix(A) = "00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
            pMidiEnabled(A) = False

            pMTCStartTime(A) = 0
            pMTCStopTime(A) = 0
            pMTCEnabled(A) = False

            pPIOEnabled(A) = False

            pEQEnabled(A) = False
            pEQHighGain(A) = 0
            pEQHiMidGain(A) = 0
            pEQLoMidGain(A) = 0
            pEQLowGain(A) = 0
            pEQHighFrequency(A) = 10000
            pEQHighBandwidth(A) = 24
            pEQHiMidFrequency(A) = 4000
            pEQHiMidBandwidth(A) = 24
            pEQLoMidFrequency(A) = 1000
            pEQLoMidBandwidth(A) = 24
            pEQLowFrequency(A) = 100
            pEQLowBandwidth(A) = 24

            pVST1Enabled(A) = False
            pVST1PathInfo(A) = ""
            pVST1ParameterCount(A) = 0
            pVST1CurrentProgram(A) = 0


            pVST2Enabled(A) = False
            pVST2PathInfo(A) = ""
            pVST2ParameterCount(A) = 0
            pVST2CurrentProgram(A) = 0

            ReDim pVST1ParameterValues(A).pVSTParams(0)
            pVST1ParameterValues(A).pVSTParams(0) = 0

            ReDim pVST2ParameterValues(A).pVSTParams(0)
            pVST2ParameterValues(A).pVSTParams(0) = 0

            ' Cue entries are overwritten in place, not reallocated. The arrays keep the size
            ' Initialize gave them and only entries 0 to 20 are rewritten.
            For B = 0 To 20

                pChannelCueList(A).pCueTime(B) = 0
                pChannelCueList(A).pCueFunction(B) = "-"
                pChannelCueList(A).pCueParameter1(B) = ""
                pChannelCueList(A).pCueParameter2(B) = ""
                pChannelCueList(A).pCueParameter3(B) = ""
                pChannelCueList(A).pAutoCue(B) = "-"
                pChannelCueList(A).pCueActive(B) = False

            Next B


            ' Same single empty slot as Reset_ChannelFileList, so ChannelFileListCount for these
            ' channels becomes 1.
            ReDim pChannelFileList(A).pFilePath(0)
            pChannelFileList(A).pFilePath(0) = ""
            ReDim pChannelFileList(A).pFileIsOnline(0)
            pChannelFileList(A).pFileIsOnline(0) = False

        Next A

    End Sub

    ''' <summary>
    ''' Returns the number of elements, which is the upper bound plus one. After a reset it returns
    ''' 1. After Redim_ChannelFileList(channel, 3, ...) it returns 4. Count here is the LINQ
    ''' extension on the array.
    ''' </summary>
    Public Function ChannelFileListCount(ByVal channel As Short) As Integer
        ChannelFileListCount = pChannelFileList(channel).pFilePath.Count
    End Function

    ''' <summary>
    ''' count is the new upper bound, not the number of entries: count = 3 gives slots 0 to 3. With
    ''' preserve True, existing paths and flags up to the new bound are kept and new slots hold
    ''' Nothing and False. With preserve False, every slot is cleared. Both arrays always get the
    ''' same bound.
    ''' </summary>
    Public Sub Redim_ChannelFileList(ByVal channel As Short, ByVal count As Integer, ByVal preserve As Boolean)
        If preserve = True Then
            ReDim Preserve pChannelFileList(channel).pFilePath(count)
            ReDim Preserve pChannelFileList(channel).pFileIsOnline(count)
        Else
            ReDim pChannelFileList(channel).pFilePath(count)
            ReDim pChannelFileList(channel).pFileIsOnline(count)
        End If

    End Sub

    ''' <summary>
    ''' Returns the element count of the chosen slot's parameter list: 1 right after Initialize,
    ''' count + 1 after Redim_VSTParameterList. Any vst_slot other than 1 or 2 falls through the
    ''' Select and returns 0.
    ''' </summary>
    Public Function VSTParameterListCount(ByVal channel As Short, ByVal vst_slot As Short) As Integer

        Dim A As Integer
        A = 0

        Select Case vst_slot
            Case 1
                A = pVST1ParameterValues(channel).pVSTParams.Count
            Case 2
                A = pVST2ParameterValues(channel).pVSTParams.Count
        End Select
        VSTParameterListCount = A
    End Function

    ''' <summary>
    ''' Always reallocates without Preserve, so every stored parameter value of that slot becomes 0.
    ''' count is the upper bound, so count = 9 gives 10 values. A vst_slot other than 1 or 2 changes
    ''' nothing, and VSTnParameterCount is not updated.
    ''' </summary>
    Public Sub Redim_VSTParameterList(ByVal channel As Short, ByVal count As Integer, ByVal vst_slot As Short)

        Select Case vst_slot
            Case 1
                ReDim pVST1ParameterValues(channel).pVSTParams(count)
            Case 2
                ReDim pVST2ParameterValues(channel).pVSTParams(count)
        End Select

    End Sub

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal value As String)
            pName = value
        End Set
    End Property

    ''' <summary>
    ''' Default property: preset(ch) reads and writes the same element as preset.IsCaption(ch).
    ''' </summary>
    Default Public Property IsCaption(ByVal channel As Short) As Boolean
        Get
            Return pIsCaption(channel)
        End Get
        Set(ByVal value As Boolean)
            pIsCaption(channel) = value
        End Set
    End Property

    Public Property Info(ByVal channel As Short) As String
        Get
            Return pInfo(channel)
        End Get
        Set(ByVal value As String)
            pInfo(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' This and the per-channel properties that follow store and return the array element as given,
    ''' with no range or value checks.
    ''' </summary>
    Public Property SoundDeviceNumber(ByVal channel As Short) As Integer

        Get
            Return pSoundDeviceNumber(channel)
        End Get
        Set(ByVal value As Integer)
            pSoundDeviceNumber(channel) = value
        End Set
    End Property

    Public Property LoadedSoundFile(ByVal channel As Short) As String

        Get
            Return pLoadedSoundFile(channel)
        End Get
        Set(ByVal value As String)
            pLoadedSoundFile(channel) = value
        End Set
    End Property

    Public Property PathlistIndex(ByVal channel As Short) As Integer

        Get
            Return pPathlistIndex(channel)
        End Get
        Set(ByVal value As Integer)
            pPathlistIndex(channel) = value
        End Set
    End Property

    Public Property SoundDeviceName(ByVal channel As Short) As String

        Get
            Return pSoundDeviceName(channel)
        End Get
        Set(ByVal value As String)
            pSoundDeviceName(channel) = value
        End Set
    End Property

    Public Property SurroundSpeaker(ByVal channel As Short) As Integer

        Get
            Return pSurroundSpeaker(channel)
        End Get
        Set(ByVal value As Integer)


            pSurroundSpeaker(channel) = value
        End Set
    End Property

    Public Property CueInPoint(ByVal channel As Short) As Integer

        Get
            Return pCueInPoint(channel)
        End Get
        Set(ByVal value As Integer)
            pCueInPoint(channel) = value
        End Set
    End Property

    Public Property Volume(ByVal channel As Short) As Single

        Get
            Return pVolume(channel)
        End Get
        Set(ByVal value As Single)
            pVolume(channel) = value
        End Set
    End Property

    Public Property Pan(ByVal channel As Short) As Integer

        Get
            Return pPan(channel)
        End Get
        Set(ByVal value As Integer)
            pPan(channel) = value
        End Set
    End Property

    Public Property Varispeed(ByVal channel As Short) As Integer

        Get
            Return pVarispeed(channel)
        End Get
        Set(ByVal value As Integer)
            pVarispeed(channel) = value
        End Set
    End Property

    Public Property RangeStart(ByVal channel As Short) As Integer

        Get
            Return pRangeStart(channel)
        End Get
        Set(ByVal value As Integer)
            pRangeStart(channel) = value
        End Set
    End Property

    Public Property RangeEnd(ByVal channel As Short) As Integer

        Get
            Return pRangeEnd(channel)
        End Get
        Set(ByVal value As Integer)
            pRangeEnd(channel) = value
        End Set
    End Property

    Public Property RangeEnabled(ByVal channel As Short) As Boolean

        Get
            Return pRangeEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pRangeEnabled(channel) = value
        End Set
    End Property

    Public Property FadeIn(ByVal channel As Short) As String

        Get
            Return pFadeIn(channel)
        End Get
        Set(ByVal value As String)
            pFadeIn(channel) = value
        End Set
    End Property

    Public Property FadeInCurve(ByVal channel As Short) As String

        Get
            Return pFadeInCurve(channel)
        End Get
        Set(ByVal value As String)
            pFadeInCurve(channel) = value
        End Set
    End Property

    Public Property FadeOut(ByVal channel As Short) As String

        Get
            Return pFadeOut(channel)
        End Get
        Set(ByVal value As String)
            pFadeOut(channel) = value
        End Set
    End Property

    Public Property FadeOutCurve(ByVal channel As Short) As String

        Get
            Return pFadeOutCurve(channel)
        End Get
        Set(ByVal value As String)
            pFadeOutCurve(channel) = value
        End Set
    End Property

    Public Property FadesEnabled(ByVal channel As Short) As Boolean

        Get
            Return pFadesEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pFadesEnabled(channel) = value
        End Set
    End Property

    Public Property Restart(ByVal channel As Short) As Boolean

        Get
            Return pRestart(channel)
        End Get
        Set(ByVal value As Boolean)
            pRestart(channel) = value
        End Set
    End Property

    Public Property Looped(ByVal channel As Short) As Boolean

        Get
            Return pLooped(channel)
        End Get
        Set(ByVal value As Boolean)
            pLooped(channel) = value
        End Set
    End Property

    Public Property Pause(ByVal channel As Short) As Boolean

        Get
            Return pPause(channel)
        End Get
        Set(ByVal value As Boolean)
            pPause(channel) = value
        End Set
    End Property

    Public Property Hold(ByVal channel As Short) As Boolean

        Get
            Return pHold(channel)
        End Get
        Set(ByVal value As Boolean)
            pHold(channel) = value
        End Set
    End Property

    Public Property Jump(ByVal channel As Short) As Boolean

        Get
            Return pJump(channel)
        End Get
        Set(ByVal value As Boolean)
            pJump(channel) = value
        End Set
    End Property

    Public Property Auto(ByVal channel As Short) As Boolean

        Get
            Return pAuto(channel)
        End Get
        Set(ByVal value As Boolean)
            pAuto(channel) = value
        End Set
    End Property

    Public Property PlayGroup(ByVal channel As Short) As String

        Get
            Return pPlayGroup(channel)
        End Get
        Set(ByVal value As String)
            pPlayGroup(channel) = value
        End Set
    End Property

    Public Property StopGroup(ByVal channel As Short) As String

        Get
            Return pStopGroup(channel)
        End Get
        Set(ByVal value As String)
            pStopGroup(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' The Byte type limits MIDI notes and channels to 0–255. With Option Strict On, callers must
    ''' convert wider integers explicitly.
    ''' </summary>
    Public Property MidiInNote(ByVal channel As Short) As Byte
        Get
            Return pMidiInNote(channel)
        End Get
        Set(ByVal value As Byte)
            pMidiInNote(channel) = value
        End Set
    End Property

    Public Property MidiInChannel(ByVal channel As Short) As Byte
        Get
            Return pMidiInChannel(channel)
        End Get
        Set(ByVal value As Byte)
            pMidiInChannel(channel) = value
        End Set
    End Property


    Public Property MidiOutNote(ByVal channel As Short) As Byte
        Get
            Return pMidiOutNote(channel)
        End Get
        Set(ByVal value As Byte)
            pMidiOutNote(channel) = value
        End Set
    End Property

    Public Property MidiOutChannel(ByVal channel As Short) As Byte
        Get
            Return pMidiOutChannel(channel)
        End Get
        Set(ByVal value As Byte)
            pMidiOutChannel(channel) = value
        End Set
    End Property

    Public Property MidiEnabled(ByVal channel As Short) As Boolean
        Get
            Return pMidiEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pMidiEnabled(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' MTC times are stored as given. Nothing here checks that the stop time comes after the start
    ''' time.
    ''' </summary>
    Public Property MTCStartTime(ByVal channel As Short) As Integer
        Get
            Return pMTCStartTime(channel)
        End Get
        Set(ByVal value As Integer)
            pMTCStartTime(channel) = value
        End Set
    End Property

    Public Property MTCStopTime(ByVal channel As Short) As Integer
        Get
            Return pMTCStopTime(channel)
        End Get
        Set(ByVal value As Integer)
            pMTCStopTime(channel) = value
        End Set
    End Property

    Public Property MTCEnabled(ByVal channel As Short) As Boolean
        Get
            Return pMTCEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pMTCEnabled(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' The matrix string is stored as given. Its length is not checked against the default pattern
    ''' written by Initialize.
    ''' </summary>
    Public Property MidiInMatrix(ByVal channel As Short) As String

        Get
            Return pMidiInMatrix(channel)
        End Get
        Set(ByVal value As String)
            pMidiInMatrix(channel) = value
        End Set
    End Property

    Public Property MidiOutMatrix(ByVal channel As Short) As String

        Get
            Return pMidiOutMatrix(channel)
        End Get
        Set(ByVal value As String)
            pMidiOutMatrix(channel) = value
        End Set
    End Property

    Public Property EQEnabled(ByVal channel As Short) As Boolean

        Get
            Return pEQEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pEQEnabled(channel) = value
        End Set
    End Property


    Public Property EQHighFrequency(ByVal channel As Short) As Single

        Get
            Return pEQHighFrequency(channel)
        End Get
        Set(ByVal value As Single)
            pEQHighFrequency(channel) = value
        End Set
    End Property

    Public Property EQHighBandwidth(ByVal channel As Short) As Single

        Get
            Return pEQHighBandwidth(channel)
        End Get
        Set(ByVal value As Single)
            pEQHighBandwidth(channel) = value
        End Set
    End Property

    Public Property EQHighGain(ByVal channel As Short) As Single

        Get
            Return pEQHighGain(channel)
        End Get
        Set(ByVal value As Single)
            pEQHighGain(channel) = value
        End Set
    End Property

    Public Property EQLoMidFrequency(ByVal channel As Short) As Single

        Get
            Return pEQLoMidFrequency(channel)
        End Get
        Set(ByVal value As Single)
            pEQLoMidFrequency(channel) = value
        End Set
    End Property

    Public Property EQLoMidBandwidth(ByVal channel As Short) As Single

        Get
            Return pEQLoMidBandwidth(channel)
        End Get
        Set(ByVal value As Single)
            pEQLoMidBandwidth(channel) = value
        End Set
    End Property

    Public Property EQLoMidGain(ByVal channel As Short) As Single

        Get
            Return pEQLoMidGain(channel)
        End Get
        Set(ByVal value As Single)
            pEQLoMidGain(channel) = value
        End Set
    End Property

    Public Property EQHiMidFrequency(ByVal channel As Short) As Single

        Get
            Return pEQHiMidFrequency(channel)
        End Get
        Set(ByVal value As Single)
            pEQHiMidFrequency(channel) = value
        End Set
    End Property

    Public Property EQHiMidBandwidth(ByVal channel As Short) As Single

        Get
            Return pEQHiMidBandwidth(channel)
        End Get
        Set(ByVal value As Single)
            pEQHiMidBandwidth(channel) = value
        End Set
    End Property

    Public Property EQHiMidGain(ByVal channel As Short) As Single

        Get
            Return pEQHiMidGain(channel)
        End Get
        Set(ByVal value As Single)
            pEQHiMidGain(channel) = value
        End Set
    End Property

    Public Property EQLowFrequency(ByVal channel As Short) As Single

        Get
            Return pEQLowFrequency(channel)
        End Get
        Set(ByVal value As Single)
            pEQLowFrequency(channel) = value
        End Set
    End Property

    Public Property EQLowBandwidth(ByVal channel As Short) As Single

        Get
            Return pEQLowBandwidth(channel)
        End Get
        Set(ByVal value As Single)
            pEQLowBandwidth(channel) = value
        End Set
    End Property

    Public Property EQLowGain(ByVal channel As Short) As Single

        Get
            Return pEQLowGain(channel)
        End Get
        Set(ByVal value As Single)
            pEQLowGain(channel) = value
        End Set
    End Property

    Public Property VST1Enabled(ByVal channel As Short) As Boolean
        ' get/ set vst1 enable flag
        Get
            Return pVST1Enabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pVST1Enabled(channel) = value
        End Set
    End Property

    Public Property VST1PathInfo(ByVal channel As Short) As String
        ' get/ set vst1 path
        Get
            Return pVST1PathInfo(channel)
        End Get
        Set(ByVal value As String)
            pVST1PathInfo(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' This stored count is independent of the VST1ParameterList array. Setting it does not resize
    ''' the list, and resizing the list does not change it.
    ''' </summary>
    Public Property VST1ParameterCount(ByVal channel As Short) As Short
        ' get/ set vst1 parameter count
        Get
            Return pVST1ParameterCount(channel)
        End Get
        Set(ByVal value As Short)
            pVST1ParameterCount(channel) = value
        End Set
    End Property

    Public Property VST1CurrentProgram(ByVal channel As Short) As Short
        ' get/ set vst1 program index
        Get
            Return pVST1CurrentProgram(channel)
        End Get
        Set(ByVal value As Short)
            pVST1CurrentProgram(channel) = value
        End Set
    End Property

    Public Property VST2Enabled(ByVal channel As Short) As Boolean
        ' get/ set vst2 enable flag
        Get
            Return pVST2Enabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pVST2Enabled(channel) = value
        End Set
    End Property

    Public Property VST2PathInfo(ByVal channel As Short) As String
        ' get/ set vst2 path
        Get
            Return pVST2PathInfo(channel)
        End Get
        Set(ByVal value As String)
            pVST2PathInfo(channel) = value
        End Set
    End Property

    Public Property VST2ParameterCount(ByVal channel As Short) As Short
        ' get/ set vst2 parameter count
        Get
            Return pVST2ParameterCount(channel)
        End Get
        Set(ByVal value As Short)
            pVST2ParameterCount(channel) = value
        End Set
    End Property

    Public Property VST2CurrentProgram(ByVal channel As Short) As Short
        ' get/ set vst2 program index
        Get
            Return pVST2CurrentProgram(channel)
        End Get
        Set(ByVal value As Short)
            pVST2CurrentProgram(channel) = value
        End Set
    End Property


    ''' <summary>
    ''' Preset-wide settings with no channel index. They are reset only by Initialize, not by
    ''' Reset_SingleChannel.
    ''' </summary>
    Public Property PIODirectionDevice1Port1() As String

        Get
            Return pPIODirectionDevice1Port1
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice1Port1 = value
        End Set
    End Property

    Public Property PIODirectionDevice1Port2() As String

        Get
            Return pPIODirectionDevice1Port2
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice1Port2 = value
        End Set
    End Property

    Public Property PIODirectionDevice1Port3() As String

        Get
            Return pPIODirectionDevice1Port3
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice1Port3 = value
        End Set
    End Property

    Public Property PIODirectionDevice2Port1() As String

        Get
            Return pPIODirectionDevice2Port1
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice2Port1 = value
        End Set
    End Property

    Public Property PIODirectionDevice2Port2() As String

        Get
            Return pPIODirectionDevice2Port2
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice2Port2 = value
        End Set
    End Property

    Public Property PIODirectionDevice2Port3() As String

        Get
            Return pPIODirectionDevice2Port3
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice2Port3 = value
        End Set
    End Property

    Public Property PIODirectionDevice3Port1() As String

        Get
            Return pPIODirectionDevice3Port1
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice3Port1 = value
        End Set
    End Property

    Public Property PIODirectionDevice3Port2() As String

        Get
            Return pPIODirectionDevice3Port2
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice3Port2 = value
        End Set
    End Property

    Public Property PIODirectionDevice3Port3() As String

        Get
            Return pPIODirectionDevice3Port3
        End Get
        Set(ByVal value As String)
            pPIODirectionDevice3Port3 = value
        End Set
    End Property


    Public Property PIOFunctionDevice1Line(ByVal index As Short) As String

        Get
            Return pPIOFunctionDevice1Line(index)
        End Get
        Set(ByVal value As String)
            pPIOFunctionDevice1Line(index) = value
        End Set
    End Property

    Public Property PIOFunctionDevice2Line(ByVal index As Short) As String

        Get
            Return pPIOFunctionDevice2Line(index)
        End Get
        Set(ByVal value As String)
            pPIOFunctionDevice2Line(index) = value
        End Set
    End Property

    Public Property PIOFunctionDevice3Line(ByVal index As Short) As String

        Get
            Return pPIOFunctionDevice3Line(index)
        End Get
        Set(ByVal value As String)
            pPIOFunctionDevice3Line(index) = value
        End Set
    End Property

    Public Property PIOInvertDevice1Line(ByVal index As Short) As Boolean

        Get
            Return pPIOInvertDevice1Line(index)
        End Get
        Set(ByVal value As Boolean)
            pPIOInvertDevice1Line(index) = value
        End Set
    End Property

    Public Property PIOInvertDevice2Line(ByVal index As Short) As Boolean

        Get
            Return pPIOInvertDevice2Line(index)
        End Get
        Set(ByVal value As Boolean)
            pPIOInvertDevice2Line(index) = value
        End Set
    End Property

    Public Property PIOInvertDevice3Line(ByVal index As Short) As Boolean

        Get
            Return pPIOInvertDevice3Line(index)
        End Get
        Set(ByVal value As Boolean)
            pPIOInvertDevice3Line(index) = value
        End Set
    End Property

    Public Property PIOIntervalDevice1Line(ByVal index As Short) As String

        Get
            Return pPIOIntervalDevice1Line(index)
        End Get
        Set(ByVal value As String)
            pPIOIntervalDevice1Line(index) = value
        End Set
    End Property

    Public Property PIOIntervalDevice2Line(ByVal index As Short) As String

        Get
            Return pPIOIntervalDevice2Line(index)
        End Get
        Set(ByVal value As String)
            pPIOIntervalDevice2Line(index) = value
        End Set
    End Property


    Public Property PIOIntervalDevice3Line(ByVal index As Short) As String

        Get
            Return pPIOIntervalDevice3Line(index)
        End Get
        Set(ByVal value As String)
            pPIOIntervalDevice3Line(index) = value
        End Set
    End Property

    Public Property PIODurationDevice1Line(ByVal index As Short) As String

        Get
            Return pPIODurationDevice1Line(index)
        End Get
        Set(ByVal value As String)
            pPIODurationDevice1Line(index) = value
        End Set
    End Property

    Public Property PIODurationDevice2Line(ByVal index As Short) As String

        Get
            Return pPIODurationDevice2Line(index)
        End Get
        Set(ByVal value As String)
            pPIODurationDevice2Line(index) = value
        End Set
    End Property


    Public Property PIODurationDevice3Line(ByVal index As Short) As String

        Get
            Return pPIODurationDevice3Line(index)
        End Get
        Set(ByVal value As String)
            pPIODurationDevice3Line(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Active flags for GPIO devices 1 to 3. Only Initialize resets them.
    ''' </summary>
    Public Property PIOActive1() As Boolean

        Get
            Return pPIOActive1
        End Get
        Set(ByVal value As Boolean)
            pPIOActive1 = value
        End Set
    End Property

    Public Property PIOActive2() As Boolean

        Get
            Return pPIOActive2
        End Get
        Set(ByVal value As Boolean)
            pPIOActive2 = value
        End Set
    End Property

    Public Property PIOActive3() As Boolean

        Get
            Return pPIOActive3
        End Get
        Set(ByVal value As Boolean)
            pPIOActive3 = value
        End Set
    End Property

    ''' <summary>
    ''' The public name GPIOEnabled is backed by pPIOEnabled, the per-channel GPIO flag.
    ''' </summary>
    Public Property GPIOEnabled(ByVal channel As Short) As Boolean
        Get
            Return pPIOEnabled(channel)
        End Get
        Set(ByVal value As Boolean)
            pPIOEnabled(channel) = value
        End Set
    End Property


    ''' <summary>
    ''' cuelistindex may run from 0 to 21, the bound set by Initialize. Entry 21 is allocated but is
    ''' not given defaults by either Initialize or Reset_SingleChannel.
    ''' </summary>
    Public Property ChannelCueList_Time(ByVal channel As Short, ByVal cuelistindex As Integer) As Integer
        Get
            Return pChannelCueList(channel).pCueTime(cuelistindex)
        End Get
        Set(ByVal value As Integer)
            pChannelCueList(channel).pCueTime(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_Function(ByVal channel As Short, ByVal cuelistindex As Integer) As String
        Get
            Return pChannelCueList(channel).pCueFunction(cuelistindex)
        End Get
        Set(ByVal value As String)
            pChannelCueList(channel).pCueFunction(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_Parameter1(ByVal channel As Short, ByVal cuelistindex As Integer) As String
        Get
            Return pChannelCueList(channel).pCueParameter1(cuelistindex)
        End Get
        Set(ByVal value As String)
            pChannelCueList(channel).pCueParameter1(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_Parameter2(ByVal channel As Short, ByVal cuelistindex As Integer) As String
        Get
            Return pChannelCueList(channel).pCueParameter2(cuelistindex)
        End Get
        Set(ByVal value As String)
            pChannelCueList(channel).pCueParameter2(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_Parameter3(ByVal channel As Short, ByVal cuelistindex As Integer) As String
        Get
            Return pChannelCueList(channel).pCueParameter3(cuelistindex)
        End Get
        Set(ByVal value As String)
            pChannelCueList(channel).pCueParameter3(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_AutoCue(ByVal channel As Short, ByVal cuelistindex As Integer) As String
        Get
            Return pChannelCueList(channel).pAutoCue(cuelistindex)
        End Get
        Set(ByVal value As String)
            pChannelCueList(channel).pAutoCue(cuelistindex) = value
        End Set
    End Property

    Public Property ChannelCueList_Active(ByVal channel As Short, ByVal cuelistindex As Integer) As Boolean
        Get
            Return pChannelCueList(channel).pCueActive(cuelistindex)
        End Get
        Set(ByVal value As Boolean)
            pChannelCueList(channel).pCueActive(cuelistindex) = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns "" for a negative index or one past the end instead of raising an
    ''' exception. Callers can therefore scan past the end of a list without checking
    ''' ChannelFileListCount first.
    ''' </summary>
    Public Property ChannelFileList_FilePath(ByVal channel As Short, ByVal index As Integer) As String

        Get

            If index < 0 Then
                Return ""
            End If

            If index > pChannelFileList(channel).pFilePath.Count - 1 Then
                Return ""
            Else
                Return pChannelFileList(channel).pFilePath(index)
            End If
        End Get
        Set(ByVal path As String)

            ' Writing past the end grows both arrays with Preserve so that index becomes the last
            ' slot. Example: a one-slot list written at index 3 ends up with 4 slots; slots 1 and
            ' 2 hold Nothing paths and False online flags.
            If index > pChannelFileList(channel).pFilePath.Count - 1 Then

                ReDim Preserve pChannelFileList(channel).pFilePath(index)
                ReDim Preserve pChannelFileList(channel).pFileIsOnline(index)

            End If

            pChannelFileList(channel).pFilePath(index) = path


        End Set
    End Property

    ''' <summary>
    ''' Returns False for a negative index or one beyond the online-flag array, matching the ""
    ''' returned by the path getter.
    ''' </summary>
    Public Property ChannelFileList_FileIsOnline(ByVal channel As Short, ByVal index As Integer) As Boolean

        Get

            If index < 0 Then
                Return False
            End If

            If index > pChannelFileList(channel).pFileIsOnline.Count - 1 Then
                Return False
            Else
                Return pChannelFileList(channel).pFileIsOnline(index)
            End If
        End Get
        Set(ByVal flag As Boolean)

            ' Unlike the path setter, this setter never grows the list: a flag written past the
            ' end is dropped. The path at that index must be set first, since setting it resizes
            ' both arrays.
            If index > pChannelFileList(channel).pFileIsOnline.Count - 1 Then
                Exit Property
            End If

            pChannelFileList(channel).pFileIsOnline(index) = flag


        End Set
    End Property


    ''' <summary>
    ''' Indices past the end read as 0 and writes there are ignored. Redim_VSTParameterList must
    ''' size the list before values can be stored. Values written before such a Redim are lost,
    ''' because that method does not preserve them.
    ''' </summary>
    Public Property VST1ParameterList(ByVal channel As Short, ByVal index As Integer) As Single

        Get


            If index > pVST1ParameterValues(channel).pVSTParams.Count - 1 Then
                Return 0
            Else
                Return pVST1ParameterValues(channel).pVSTParams(index)
            End If
        End Get
        Set(ByVal value As Single)

            If index > pVST1ParameterValues(channel).pVSTParams.Count - 1 Then
                Exit Property
            End If

            pVST1ParameterValues(channel).pVSTParams(index) = value

        End Set
    End Property

    ''' <summary>
    ''' Same rules as VST1ParameterList, applied to the second slot's parameter list.
    ''' </summary>
    Public Property VST2ParameterList(ByVal channel As Short, ByVal index As Integer) As Single

        Get


            If index > pVST2ParameterValues(channel).pVSTParams.Count - 1 Then
                Return 0
            Else
                Return pVST2ParameterValues(channel).pVSTParams(index)
            End If
        End Get
        Set(ByVal value As Single)

            If index > pVST2ParameterValues(channel).pVSTParams.Count - 1 Then
                Exit Property
            End If

            pVST2ParameterValues(channel).pVSTParams(index) = value

        End Set
    End Property

End Class
