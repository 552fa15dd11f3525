<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColumnsSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColumnsSetup))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grp_ShowHideColumns = New System.Windows.Forms.GroupBox()
        Me.chk_MTC = New System.Windows.Forms.CheckBox()
        Me.chk_MTCStop = New System.Windows.Forms.CheckBox()
        Me.chk_MTCStart = New System.Windows.Forms.CheckBox()
        Me.chk_GPIO = New System.Windows.Forms.CheckBox()
        Me.chk_GPIOOut = New System.Windows.Forms.CheckBox()
        Me.chk_GPIOIn = New System.Windows.Forms.CheckBox()
        Me.chk_Midi = New System.Windows.Forms.CheckBox()
        Me.chk_MidiOutChannel = New System.Windows.Forms.CheckBox()
        Me.chk_MidiOut = New System.Windows.Forms.CheckBox()
        Me.chk_MidiInChannel = New System.Windows.Forms.CheckBox()
        Me.chk_MidiIn = New System.Windows.Forms.CheckBox()
        Me.chk_StopGroup = New System.Windows.Forms.CheckBox()
        Me.chk_PlayGroup = New System.Windows.Forms.CheckBox()
        Me.chk_Varispeed = New System.Windows.Forms.CheckBox()
        Me.chk_Pan = New System.Windows.Forms.CheckBox()
        Me.chk_Volume = New System.Windows.Forms.CheckBox()
        Me.chk_SurroundLS = New System.Windows.Forms.CheckBox()
        Me.chk_OutputChannel = New System.Windows.Forms.CheckBox()
        Me.chk_Fades = New System.Windows.Forms.CheckBox()
        Me.chk_FadeOutCurve = New System.Windows.Forms.CheckBox()
        Me.chk_FadeOut = New System.Windows.Forms.CheckBox()
        Me.chk_FadeInCurve = New System.Windows.Forms.CheckBox()
        Me.chk_FadeIn = New System.Windows.Forms.CheckBox()
        Me.chk_Range = New System.Windows.Forms.CheckBox()
        Me.chk_RangeEnd = New System.Windows.Forms.CheckBox()
        Me.chk_RangeStart = New System.Windows.Forms.CheckBox()
        Me.chk_Auto = New System.Windows.Forms.CheckBox()
        Me.chk_Jump = New System.Windows.Forms.CheckBox()
        Me.chk_Hold = New System.Windows.Forms.CheckBox()
        Me.chk_Paused = New System.Windows.Forms.CheckBox()
        Me.chk_Loop = New System.Windows.Forms.CheckBox()
        Me.chk_Restart = New System.Windows.Forms.CheckBox()
        Me.chk_Length = New System.Windows.Forms.CheckBox()
        Me.chk_Countdown = New System.Windows.Forms.CheckBox()
        Me.chk_Time = New System.Windows.Forms.CheckBox()
        Me.chk_File = New System.Windows.Forms.CheckBox()
        Me.chk_Soundlist = New System.Windows.Forms.CheckBox()
        Me.chk_Sound = New System.Windows.Forms.CheckBox()
        Me.chk_Cue = New System.Windows.Forms.CheckBox()
        Me.chk_Preview = New System.Windows.Forms.CheckBox()
        Me.chk_Next = New System.Windows.Forms.CheckBox()
        Me.chk_Previous = New System.Windows.Forms.CheckBox()
        Me.chk_Forward = New System.Windows.Forms.CheckBox()
        Me.chk_Rewind = New System.Windows.Forms.CheckBox()
        Me.chk_Stop = New System.Windows.Forms.CheckBox()
        Me.chk_Pause = New System.Windows.Forms.CheckBox()
        Me.chk_Play = New System.Windows.Forms.CheckBox()
        Me.chk_Level = New System.Windows.Forms.CheckBox()
        Me.chk_Progress = New System.Windows.Forms.CheckBox()
        Me.chk_Info = New System.Windows.Forms.CheckBox()
        Me.chk_Status = New System.Windows.Forms.CheckBox()
        Me.chk_Key = New System.Windows.Forms.CheckBox()
        Me.grp_ShowHideColumns.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = False
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grp_ShowHideColumns
        '
        resources.ApplyResources(Me.grp_ShowHideColumns, "grp_ShowHideColumns")
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MTC)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MTCStop)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MTCStart)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_GPIO)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_GPIOOut)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_GPIOIn)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Midi)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MidiOutChannel)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MidiOut)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MidiInChannel)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_MidiIn)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_StopGroup)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_PlayGroup)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Varispeed)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Pan)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Volume)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_SurroundLS)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_OutputChannel)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Fades)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_FadeOutCurve)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_FadeOut)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_FadeInCurve)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_FadeIn)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Range)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_RangeEnd)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_RangeStart)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Auto)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Jump)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Hold)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Paused)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Loop)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Restart)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Length)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Countdown)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Time)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_File)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Soundlist)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Sound)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Cue)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Preview)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Next)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Previous)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Forward)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Rewind)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Stop)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Pause)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Play)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Level)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Progress)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Info)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Status)
        Me.grp_ShowHideColumns.Controls.Add(Me.chk_Key)
        Me.grp_ShowHideColumns.Name = "grp_ShowHideColumns"
        Me.grp_ShowHideColumns.TabStop = False
        '
        'chk_MTC
        '
        resources.ApplyResources(Me.chk_MTC, "chk_MTC")
        Me.chk_MTC.Checked = True
        Me.chk_MTC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MTC.Name = "chk_MTC"
        Me.chk_MTC.UseVisualStyleBackColor = True
        '
        'chk_MTCStop
        '
        resources.ApplyResources(Me.chk_MTCStop, "chk_MTCStop")
        Me.chk_MTCStop.Checked = True
        Me.chk_MTCStop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MTCStop.Name = "chk_MTCStop"
        Me.chk_MTCStop.UseVisualStyleBackColor = True
        '
        'chk_MTCStart
        '
        resources.ApplyResources(Me.chk_MTCStart, "chk_MTCStart")
        Me.chk_MTCStart.Checked = True
        Me.chk_MTCStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MTCStart.Name = "chk_MTCStart"
        Me.chk_MTCStart.UseVisualStyleBackColor = True
        '
        'chk_GPIO
        '
        resources.ApplyResources(Me.chk_GPIO, "chk_GPIO")
        Me.chk_GPIO.Checked = True
        Me.chk_GPIO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_GPIO.Name = "chk_GPIO"
        Me.chk_GPIO.UseVisualStyleBackColor = True
        '
        'chk_GPIOOut
        '
        resources.ApplyResources(Me.chk_GPIOOut, "chk_GPIOOut")
        Me.chk_GPIOOut.Checked = True
        Me.chk_GPIOOut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_GPIOOut.Name = "chk_GPIOOut"
        Me.chk_GPIOOut.UseVisualStyleBackColor = True
        '
        'chk_GPIOIn
        '
        resources.ApplyResources(Me.chk_GPIOIn, "chk_GPIOIn")
        Me.chk_GPIOIn.Checked = True
        Me.chk_GPIOIn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_GPIOIn.Name = "chk_GPIOIn"
        Me.chk_GPIOIn.UseVisualStyleBackColor = True
        '
        'chk_Midi
        '
        resources.ApplyResources(Me.chk_Midi, "chk_Midi")
        Me.chk_Midi.Checked = True
        Me.chk_Midi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Midi.Name = "chk_Midi"
        Me.chk_Midi.UseVisualStyleBackColor = True
        '
        'chk_MidiOutChannel
        '
        resources.ApplyResources(Me.chk_MidiOutChannel, "chk_MidiOutChannel")
        Me.chk_MidiOutChannel.Checked = True
        Me.chk_MidiOutChannel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MidiOutChannel.Name = "chk_MidiOutChannel"
        Me.chk_MidiOutChannel.UseVisualStyleBackColor = True
        '
        'chk_MidiOut
        '
        resources.ApplyResources(Me.chk_MidiOut, "chk_MidiOut")
        Me.chk_MidiOut.Checked = True
        Me.chk_MidiOut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MidiOut.Name = "chk_MidiOut"
        Me.chk_MidiOut.UseVisualStyleBackColor = True
        '
        'chk_MidiInChannel
        '
        resources.ApplyResources(Me.chk_MidiInChannel, "chk_MidiInChannel")
        Me.chk_MidiInChannel.Checked = True
        Me.chk_MidiInChannel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MidiInChannel.Name = "chk_MidiInChannel"
        Me.chk_MidiInChannel.UseVisualStyleBackColor = True
        '
        'chk_MidiIn
        '
        resources.ApplyResources(Me.chk_MidiIn, "chk_MidiIn")
        Me.chk_MidiIn.Checked = True
        Me.chk_MidiIn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MidiIn.Name = "chk_MidiIn"
        Me.chk_MidiIn.UseVisualStyleBackColor = True
        '
        'chk_StopGroup
        '
        resources.ApplyResources(Me.chk_StopGroup, "chk_StopGroup")
        Me.chk_StopGroup.Checked = True
        Me.chk_StopGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_StopGroup.Name = "chk_StopGroup"
        Me.chk_StopGroup.UseVisualStyleBackColor = True
        '
        'chk_PlayGroup
        '
        resources.ApplyResources(Me.chk_PlayGroup, "chk_PlayGroup")
        Me.chk_PlayGroup.Checked = True
        Me.chk_PlayGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_PlayGroup.Name = "chk_PlayGroup"
        Me.chk_PlayGroup.UseVisualStyleBackColor = True
        '
        'chk_Varispeed
        '
        resources.ApplyResources(Me.chk_Varispeed, "chk_Varispeed")
        Me.chk_Varispeed.Checked = True
        Me.chk_Varispeed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Varispeed.Name = "chk_Varispeed"
        Me.chk_Varispeed.UseVisualStyleBackColor = True
        '
        'chk_Pan
        '
        resources.ApplyResources(Me.chk_Pan, "chk_Pan")
        Me.chk_Pan.Checked = True
        Me.chk_Pan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Pan.Name = "chk_Pan"
        Me.chk_Pan.UseVisualStyleBackColor = True
        '
        'chk_Volume
        '
        resources.ApplyResources(Me.chk_Volume, "chk_Volume")
        Me.chk_Volume.Checked = True
        Me.chk_Volume.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Volume.Name = "chk_Volume"
        Me.chk_Volume.UseVisualStyleBackColor = True
        '
        'chk_SurroundLS
        '
        resources.ApplyResources(Me.chk_SurroundLS, "chk_SurroundLS")
        Me.chk_SurroundLS.Checked = True
        Me.chk_SurroundLS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SurroundLS.Name = "chk_SurroundLS"
        Me.chk_SurroundLS.UseVisualStyleBackColor = True
        '
        'chk_OutputChannel
        '
        resources.ApplyResources(Me.chk_OutputChannel, "chk_OutputChannel")
        Me.chk_OutputChannel.Checked = True
        Me.chk_OutputChannel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_OutputChannel.Name = "chk_OutputChannel"
        Me.chk_OutputChannel.UseVisualStyleBackColor = True
        '
        'chk_Fades
        '
        resources.ApplyResources(Me.chk_Fades, "chk_Fades")
        Me.chk_Fades.Checked = True
        Me.chk_Fades.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Fades.Name = "chk_Fades"
        Me.chk_Fades.UseVisualStyleBackColor = True
        '
        'chk_FadeOutCurve
        '
        resources.ApplyResources(Me.chk_FadeOutCurve, "chk_FadeOutCurve")
        Me.chk_FadeOutCurve.Checked = True
        Me.chk_FadeOutCurve.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FadeOutCurve.Name = "chk_FadeOutCurve"
        Me.chk_FadeOutCurve.UseVisualStyleBackColor = True
        '
        'chk_FadeOut
        '
        resources.ApplyResources(Me.chk_FadeOut, "chk_FadeOut")
        Me.chk_FadeOut.Checked = True
        Me.chk_FadeOut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FadeOut.Name = "chk_FadeOut"
        Me.chk_FadeOut.UseVisualStyleBackColor = True
        '
        'chk_FadeInCurve
        '
        resources.ApplyResources(Me.chk_FadeInCurve, "chk_FadeInCurve")
        Me.chk_FadeInCurve.Checked = True
        Me.chk_FadeInCurve.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FadeInCurve.Name = "chk_FadeInCurve"
        Me.chk_FadeInCurve.UseVisualStyleBackColor = True
        '
        'chk_FadeIn
        '
        resources.ApplyResources(Me.chk_FadeIn, "chk_FadeIn")
        Me.chk_FadeIn.Checked = True
        Me.chk_FadeIn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FadeIn.Name = "chk_FadeIn"
        Me.chk_FadeIn.UseVisualStyleBackColor = True
        '
        'chk_Range
        '
        resources.ApplyResources(Me.chk_Range, "chk_Range")
        Me.chk_Range.Checked = True
        Me.chk_Range.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Range.Name = "chk_Range"
        Me.chk_Range.UseVisualStyleBackColor = True
        '
        'chk_RangeEnd
        '
        resources.ApplyResources(Me.chk_RangeEnd, "chk_RangeEnd")
        Me.chk_RangeEnd.Checked = True
        Me.chk_RangeEnd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_RangeEnd.Name = "chk_RangeEnd"
        Me.chk_RangeEnd.UseVisualStyleBackColor = True
        '
        'chk_RangeStart
        '
        resources.ApplyResources(Me.chk_RangeStart, "chk_RangeStart")
        Me.chk_RangeStart.Checked = True
        Me.chk_RangeStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_RangeStart.Name = "chk_RangeStart"
        Me.chk_RangeStart.UseVisualStyleBackColor = True
        '
        'chk_Auto
        '
        resources.ApplyResources(Me.chk_Auto, "chk_Auto")
        Me.chk_Auto.Checked = True
        Me.chk_Auto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Auto.Name = "chk_Auto"
        Me.chk_Auto.UseVisualStyleBackColor = True
        '
        'chk_Jump
        '
        resources.ApplyResources(Me.chk_Jump, "chk_Jump")
        Me.chk_Jump.Checked = True
        Me.chk_Jump.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Jump.Name = "chk_Jump"
        Me.chk_Jump.UseVisualStyleBackColor = True
        '
        'chk_Hold
        '
        resources.ApplyResources(Me.chk_Hold, "chk_Hold")
        Me.chk_Hold.Checked = True
        Me.chk_Hold.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Hold.Name = "chk_Hold"
        Me.chk_Hold.UseVisualStyleBackColor = True
        '
        'chk_Paused
        '
        resources.ApplyResources(Me.chk_Paused, "chk_Paused")
        Me.chk_Paused.Checked = True
        Me.chk_Paused.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Paused.Name = "chk_Paused"
        Me.chk_Paused.UseVisualStyleBackColor = True
        '
        'chk_Loop
        '
        resources.ApplyResources(Me.chk_Loop, "chk_Loop")
        Me.chk_Loop.Checked = True
        Me.chk_Loop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Loop.Name = "chk_Loop"
        Me.chk_Loop.UseVisualStyleBackColor = True
        '
        'chk_Restart
        '
        resources.ApplyResources(Me.chk_Restart, "chk_Restart")
        Me.chk_Restart.Checked = True
        Me.chk_Restart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Restart.Name = "chk_Restart"
        Me.chk_Restart.UseVisualStyleBackColor = True
        '
        'chk_Length
        '
        resources.ApplyResources(Me.chk_Length, "chk_Length")
        Me.chk_Length.Checked = True
        Me.chk_Length.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Length.Name = "chk_Length"
        Me.chk_Length.UseVisualStyleBackColor = True
        '
        'chk_Countdown
        '
        resources.ApplyResources(Me.chk_Countdown, "chk_Countdown")
        Me.chk_Countdown.Checked = True
        Me.chk_Countdown.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Countdown.Name = "chk_Countdown"
        Me.chk_Countdown.UseVisualStyleBackColor = True
        '
        'chk_Time
        '
        resources.ApplyResources(Me.chk_Time, "chk_Time")
        Me.chk_Time.Checked = True
        Me.chk_Time.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Time.Name = "chk_Time"
        Me.chk_Time.UseVisualStyleBackColor = True
        '
        'chk_File
        '
        resources.ApplyResources(Me.chk_File, "chk_File")
        Me.chk_File.Checked = True
        Me.chk_File.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_File.Name = "chk_File"
        Me.chk_File.UseVisualStyleBackColor = True
        '
        'chk_Soundlist
        '
        resources.ApplyResources(Me.chk_Soundlist, "chk_Soundlist")
        Me.chk_Soundlist.Checked = True
        Me.chk_Soundlist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Soundlist.Name = "chk_Soundlist"
        Me.chk_Soundlist.UseVisualStyleBackColor = True
        '
        'chk_Sound
        '
        resources.ApplyResources(Me.chk_Sound, "chk_Sound")
        Me.chk_Sound.Checked = True
        Me.chk_Sound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Sound.Name = "chk_Sound"
        Me.chk_Sound.UseVisualStyleBackColor = True
        '
        'chk_Cue
        '
        resources.ApplyResources(Me.chk_Cue, "chk_Cue")
        Me.chk_Cue.Checked = True
        Me.chk_Cue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Cue.Name = "chk_Cue"
        Me.chk_Cue.UseVisualStyleBackColor = True
        '
        'chk_Preview
        '
        resources.ApplyResources(Me.chk_Preview, "chk_Preview")
        Me.chk_Preview.Checked = True
        Me.chk_Preview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Preview.Name = "chk_Preview"
        Me.chk_Preview.UseVisualStyleBackColor = True
        '
        'chk_Next
        '
        resources.ApplyResources(Me.chk_Next, "chk_Next")
        Me.chk_Next.Checked = True
        Me.chk_Next.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Next.Name = "chk_Next"
        Me.chk_Next.UseVisualStyleBackColor = True
        '
        'chk_Previous
        '
        resources.ApplyResources(Me.chk_Previous, "chk_Previous")
        Me.chk_Previous.Checked = True
        Me.chk_Previous.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Previous.Name = "chk_Previous"
        Me.chk_Previous.UseVisualStyleBackColor = True
        '
        'chk_Forward
        '
        resources.ApplyResources(Me.chk_Forward, "chk_Forward")
        Me.chk_Forward.Checked = True
        Me.chk_Forward.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Forward.Name = "chk_Forward"
        Me.chk_Forward.UseVisualStyleBackColor = True
        '
        'chk_Rewind
        '
        resources.ApplyResources(Me.chk_Rewind, "chk_Rewind")
        Me.chk_Rewind.Checked = True
        Me.chk_Rewind.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Rewind.Name = "chk_Rewind"
        Me.chk_Rewind.UseVisualStyleBackColor = True
        '
        'chk_Stop
        '
        resources.ApplyResources(Me.chk_Stop, "chk_Stop")
        Me.chk_Stop.Checked = True
        Me.chk_Stop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Stop.Name = "chk_Stop"
        Me.chk_Stop.UseVisualStyleBackColor = True
        '
        'chk_Pause
        '
        resources.ApplyResources(Me.chk_Pause, "chk_Pause")
        Me.chk_Pause.Checked = True
        Me.chk_Pause.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Pause.Name = "chk_Pause"
        Me.chk_Pause.UseVisualStyleBackColor = True
        '
        'chk_Play
        '
        resources.ApplyResources(Me.chk_Play, "chk_Play")
        Me.chk_Play.Checked = True
        Me.chk_Play.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Play.Name = "chk_Play"
        Me.chk_Play.UseVisualStyleBackColor = True
        '
        'chk_Level
        '
        resources.ApplyResources(Me.chk_Level, "chk_Level")
        Me.chk_Level.Checked = True
        Me.chk_Level.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Level.Name = "chk_Level"
        Me.chk_Level.UseVisualStyleBackColor = True
        '
        'chk_Progress
        '
        resources.ApplyResources(Me.chk_Progress, "chk_Progress")
        Me.chk_Progress.Checked = True
        Me.chk_Progress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Progress.Name = "chk_Progress"
        Me.chk_Progress.UseVisualStyleBackColor = True
        '
        'chk_Info
        '
        resources.ApplyResources(Me.chk_Info, "chk_Info")
        Me.chk_Info.Checked = True
        Me.chk_Info.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Info.Name = "chk_Info"
        Me.chk_Info.UseVisualStyleBackColor = True
        '
        'chk_Status
        '
        resources.ApplyResources(Me.chk_Status, "chk_Status")
        Me.chk_Status.Checked = True
        Me.chk_Status.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Status.Name = "chk_Status"
        Me.chk_Status.UseVisualStyleBackColor = True
        '
        'chk_Key
        '
        resources.ApplyResources(Me.chk_Key, "chk_Key")
        Me.chk_Key.Checked = True
        Me.chk_Key.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Key.Name = "chk_Key"
        Me.chk_Key.UseVisualStyleBackColor = True
        '
        'ColumnsSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ControlBox = False
        Me.Controls.Add(Me.grp_ShowHideColumns)
        Me.Controls.Add(Me.btnClose)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ColumnsSetup"
        Me.TopMost = True
        Me.grp_ShowHideColumns.ResumeLayout(False)
        Me.grp_ShowHideColumns.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grp_ShowHideColumns As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Preview As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Next As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Previous As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Forward As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Rewind As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Stop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Pause As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Play As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Level As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Progress As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Info As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Status As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Key As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Auto As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Jump As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Hold As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Paused As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Loop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Restart As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Length As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Countdown As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Time As System.Windows.Forms.CheckBox
    Friend WithEvents chk_File As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Soundlist As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Sound As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Cue As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Varispeed As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Pan As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Volume As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SurroundLS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_OutputChannel As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Fades As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FadeOutCurve As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FadeOut As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FadeInCurve As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FadeIn As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Range As System.Windows.Forms.CheckBox
    Friend WithEvents chk_RangeEnd As System.Windows.Forms.CheckBox
    Friend WithEvents chk_RangeStart As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MTC As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MTCStop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MTCStart As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GPIO As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GPIOOut As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GPIOIn As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Midi As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MidiOutChannel As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MidiOut As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MidiInChannel As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MidiIn As System.Windows.Forms.CheckBox
    Friend WithEvents chk_StopGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chk_PlayGroup As System.Windows.Forms.CheckBox
End Class
