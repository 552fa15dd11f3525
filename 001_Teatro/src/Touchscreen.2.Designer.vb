Partial Class Touchscreen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Touchscreen))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblJump1 = New System.Windows.Forms.Label
        Me.lblHold1 = New System.Windows.Forms.Label
        Me.lblPause1 = New System.Windows.Forms.Label
        Me.lblLoop1 = New System.Windows.Forms.Label
        Me.lblRestart1 = New System.Windows.Forms.Label
        Me.lblTime1 = New System.Windows.Forms.Label
        Me.btnPlay1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblJump2 = New System.Windows.Forms.Label
        Me.lblHold2 = New System.Windows.Forms.Label
        Me.lblPause2 = New System.Windows.Forms.Label
        Me.lblLoop2 = New System.Windows.Forms.Label
        Me.lblRestart2 = New System.Windows.Forms.Label
        Me.lblTime2 = New System.Windows.Forms.Label
        Me.btnPlay2 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblJump3 = New System.Windows.Forms.Label
        Me.lblHold3 = New System.Windows.Forms.Label
        Me.lblPause3 = New System.Windows.Forms.Label
        Me.lblLoop3 = New System.Windows.Forms.Label
        Me.lblRestart3 = New System.Windows.Forms.Label
        Me.lblTime3 = New System.Windows.Forms.Label
        Me.btnPlay3 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblJump4 = New System.Windows.Forms.Label
        Me.lblHold4 = New System.Windows.Forms.Label
        Me.lblPause4 = New System.Windows.Forms.Label
        Me.lblLoop4 = New System.Windows.Forms.Label
        Me.lblRestart4 = New System.Windows.Forms.Label
        Me.lblTime4 = New System.Windows.Forms.Label
        Me.btnPlay4 = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblJump5 = New System.Windows.Forms.Label
        Me.lblHold5 = New System.Windows.Forms.Label
        Me.lblPause5 = New System.Windows.Forms.Label
        Me.lblLoop5 = New System.Windows.Forms.Label
        Me.lblRestart5 = New System.Windows.Forms.Label
        Me.lblTime5 = New System.Windows.Forms.Label
        Me.btnPlay5 = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblJump6 = New System.Windows.Forms.Label
        Me.lblHold6 = New System.Windows.Forms.Label
        Me.lblPause6 = New System.Windows.Forms.Label
        Me.lblLoop6 = New System.Windows.Forms.Label
        Me.lblRestart6 = New System.Windows.Forms.Label
        Me.lblTime6 = New System.Windows.Forms.Label
        Me.btnPlay6 = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lblJump7 = New System.Windows.Forms.Label
        Me.lblHold7 = New System.Windows.Forms.Label
        Me.lblPause7 = New System.Windows.Forms.Label
        Me.lblLoop7 = New System.Windows.Forms.Label
        Me.lblRestart7 = New System.Windows.Forms.Label
        Me.lblTime7 = New System.Windows.Forms.Label
        Me.btnPlay7 = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.lblJump8 = New System.Windows.Forms.Label
        Me.lblHold8 = New System.Windows.Forms.Label
        Me.lblPause8 = New System.Windows.Forms.Label
        Me.lblLoop8 = New System.Windows.Forms.Label
        Me.lblRestart8 = New System.Windows.Forms.Label
        Me.lblTime8 = New System.Windows.Forms.Label
        Me.btnPlay8 = New System.Windows.Forms.Button
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.lblJump9 = New System.Windows.Forms.Label
        Me.lblHold9 = New System.Windows.Forms.Label
        Me.lblPause9 = New System.Windows.Forms.Label
        Me.lblLoop9 = New System.Windows.Forms.Label
        Me.lblRestart9 = New System.Windows.Forms.Label
        Me.lblTime9 = New System.Windows.Forms.Label
        Me.btnPlay9 = New System.Windows.Forms.Button
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.lblJump10 = New System.Windows.Forms.Label
        Me.lblHold10 = New System.Windows.Forms.Label
        Me.lblPause10 = New System.Windows.Forms.Label
        Me.lblLoop10 = New System.Windows.Forms.Label
        Me.lblRestart10 = New System.Windows.Forms.Label
        Me.lblTime10 = New System.Windows.Forms.Label
        Me.btnPlay10 = New System.Windows.Forms.Button
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.lblJump11 = New System.Windows.Forms.Label
        Me.lblHold11 = New System.Windows.Forms.Label
        Me.lblPause11 = New System.Windows.Forms.Label
        Me.lblLoop11 = New System.Windows.Forms.Label
        Me.lblRestart11 = New System.Windows.Forms.Label
        Me.lblTime11 = New System.Windows.Forms.Label
        Me.btnPlay11 = New System.Windows.Forms.Button
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.lblJump12 = New System.Windows.Forms.Label
        Me.lblHold12 = New System.Windows.Forms.Label
        Me.lblPause12 = New System.Windows.Forms.Label
        Me.lblLoop12 = New System.Windows.Forms.Label
        Me.lblRestart12 = New System.Windows.Forms.Label
        Me.lblTime12 = New System.Windows.Forms.Label
        Me.btnPlay12 = New System.Windows.Forms.Button
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.lblJump13 = New System.Windows.Forms.Label
        Me.lblHold13 = New System.Windows.Forms.Label
        Me.lblPause13 = New System.Windows.Forms.Label
        Me.lblLoop13 = New System.Windows.Forms.Label
        Me.lblRestart13 = New System.Windows.Forms.Label
        Me.lblTime13 = New System.Windows.Forms.Label
        Me.btnPlay13 = New System.Windows.Forms.Button
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.lblJump14 = New System.Windows.Forms.Label
        Me.lblHold14 = New System.Windows.Forms.Label
        Me.lblPause14 = New System.Windows.Forms.Label
        Me.lblLoop14 = New System.Windows.Forms.Label
        Me.lblRestart14 = New System.Windows.Forms.Label
        Me.lblTime14 = New System.Windows.Forms.Label
        Me.btnPlay14 = New System.Windows.Forms.Button
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.lblJump15 = New System.Windows.Forms.Label
        Me.lblHold15 = New System.Windows.Forms.Label
        Me.lblPause15 = New System.Windows.Forms.Label
        Me.lblLoop15 = New System.Windows.Forms.Label
        Me.lblRestart15 = New System.Windows.Forms.Label
        Me.lblTime15 = New System.Windows.Forms.Label
        Me.btnPlay15 = New System.Windows.Forms.Button
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.lblJump16 = New System.Windows.Forms.Label
        Me.lblHold16 = New System.Windows.Forms.Label
        Me.lblPause16 = New System.Windows.Forms.Label
        Me.lblLoop16 = New System.Windows.Forms.Label
        Me.lblRestart16 = New System.Windows.Forms.Label
        Me.lblTime16 = New System.Windows.Forms.Label
        Me.btnPlay16 = New System.Windows.Forms.Button
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.lblJump17 = New System.Windows.Forms.Label
        Me.lblHold17 = New System.Windows.Forms.Label
        Me.lblPause17 = New System.Windows.Forms.Label
        Me.lblLoop17 = New System.Windows.Forms.Label
        Me.lblRestart17 = New System.Windows.Forms.Label
        Me.lblTime17 = New System.Windows.Forms.Label
        Me.btnPlay17 = New System.Windows.Forms.Button
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.lblJump18 = New System.Windows.Forms.Label
        Me.lblHold18 = New System.Windows.Forms.Label
        Me.lblPause18 = New System.Windows.Forms.Label
        Me.lblLoop18 = New System.Windows.Forms.Label
        Me.lblRestart18 = New System.Windows.Forms.Label
        Me.lblTime18 = New System.Windows.Forms.Label
        Me.btnPlay18 = New System.Windows.Forms.Button
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.lblJump19 = New System.Windows.Forms.Label
        Me.lblHold19 = New System.Windows.Forms.Label
        Me.lblPause19 = New System.Windows.Forms.Label
        Me.lblLoop19 = New System.Windows.Forms.Label
        Me.lblRestart19 = New System.Windows.Forms.Label
        Me.lblTime19 = New System.Windows.Forms.Label
        Me.btnPlay19 = New System.Windows.Forms.Button
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.lblJump20 = New System.Windows.Forms.Label
        Me.lblHold20 = New System.Windows.Forms.Label
        Me.lblPause20 = New System.Windows.Forms.Label
        Me.lblLoop20 = New System.Windows.Forms.Label
        Me.lblRestart20 = New System.Windows.Forms.Label
        Me.lblTime20 = New System.Windows.Forms.Label
        Me.btnPlay20 = New System.Windows.Forms.Button
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.lblJump21 = New System.Windows.Forms.Label
        Me.lblHold21 = New System.Windows.Forms.Label
        Me.lblPause21 = New System.Windows.Forms.Label
        Me.lblLoop21 = New System.Windows.Forms.Label
        Me.lblRestart21 = New System.Windows.Forms.Label
        Me.lblTime21 = New System.Windows.Forms.Label
        Me.btnPlay21 = New System.Windows.Forms.Button
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.lblJump22 = New System.Windows.Forms.Label
        Me.lblHold22 = New System.Windows.Forms.Label
        Me.lblPause22 = New System.Windows.Forms.Label
        Me.lblLoop22 = New System.Windows.Forms.Label
        Me.lblRestart22 = New System.Windows.Forms.Label
        Me.lblTime22 = New System.Windows.Forms.Label
        Me.btnPlay22 = New System.Windows.Forms.Button
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.lblJump23 = New System.Windows.Forms.Label
        Me.lblHold23 = New System.Windows.Forms.Label
        Me.lblPause23 = New System.Windows.Forms.Label
        Me.lblLoop23 = New System.Windows.Forms.Label
        Me.lblRestart23 = New System.Windows.Forms.Label
        Me.lblTime23 = New System.Windows.Forms.Label
        Me.btnPlay23 = New System.Windows.Forms.Button
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.lblJump24 = New System.Windows.Forms.Label
        Me.lblHold24 = New System.Windows.Forms.Label
        Me.lblPause24 = New System.Windows.Forms.Label
        Me.lblLoop24 = New System.Windows.Forms.Label
        Me.lblRestart24 = New System.Windows.Forms.Label
        Me.lblTime24 = New System.Windows.Forms.Label
        Me.btnPlay24 = New System.Windows.Forms.Button
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.lblJump25 = New System.Windows.Forms.Label
        Me.lblHold25 = New System.Windows.Forms.Label
        Me.lblPause25 = New System.Windows.Forms.Label
        Me.lblLoop25 = New System.Windows.Forms.Label
        Me.lblRestart25 = New System.Windows.Forms.Label
        Me.lblTime25 = New System.Windows.Forms.Label
        Me.btnPlay25 = New System.Windows.Forms.Button
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.lblJump26 = New System.Windows.Forms.Label
        Me.lblHold26 = New System.Windows.Forms.Label
        Me.lblPause26 = New System.Windows.Forms.Label
        Me.lblLoop26 = New System.Windows.Forms.Label
        Me.lblRestart26 = New System.Windows.Forms.Label
        Me.lblTime26 = New System.Windows.Forms.Label
        Me.btnPlay26 = New System.Windows.Forms.Button
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.lblJump27 = New System.Windows.Forms.Label
        Me.lblHold27 = New System.Windows.Forms.Label
        Me.lblPause27 = New System.Windows.Forms.Label
        Me.lblLoop27 = New System.Windows.Forms.Label
        Me.lblRestart27 = New System.Windows.Forms.Label
        Me.lblTime27 = New System.Windows.Forms.Label
        Me.btnPlay27 = New System.Windows.Forms.Button
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.lblJump28 = New System.Windows.Forms.Label
        Me.lblHold28 = New System.Windows.Forms.Label
        Me.lblPause28 = New System.Windows.Forms.Label
        Me.lblLoop28 = New System.Windows.Forms.Label
        Me.lblRestart28 = New System.Windows.Forms.Label
        Me.lblTime28 = New System.Windows.Forms.Label
        Me.btnPlay28 = New System.Windows.Forms.Button
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.lblJump29 = New System.Windows.Forms.Label
        Me.lblHold29 = New System.Windows.Forms.Label
        Me.lblPause29 = New System.Windows.Forms.Label
        Me.lblLoop29 = New System.Windows.Forms.Label
        Me.lblRestart29 = New System.Windows.Forms.Label
        Me.lblTime29 = New System.Windows.Forms.Label
        Me.btnPlay29 = New System.Windows.Forms.Button
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.lblJump30 = New System.Windows.Forms.Label
        Me.lblHold30 = New System.Windows.Forms.Label
        Me.lblPause30 = New System.Windows.Forms.Label
        Me.lblLoop30 = New System.Windows.Forms.Label
        Me.lblRestart30 = New System.Windows.Forms.Label
        Me.lblTime30 = New System.Windows.Forms.Label
        Me.btnPlay30 = New System.Windows.Forms.Button
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.lblJump31 = New System.Windows.Forms.Label
        Me.lblHold31 = New System.Windows.Forms.Label
        Me.lblPause31 = New System.Windows.Forms.Label
        Me.lblLoop31 = New System.Windows.Forms.Label
        Me.lblRestart31 = New System.Windows.Forms.Label
        Me.lblTime31 = New System.Windows.Forms.Label
        Me.btnPlay31 = New System.Windows.Forms.Button
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.lblJump32 = New System.Windows.Forms.Label
        Me.lblHold32 = New System.Windows.Forms.Label
        Me.lblPause32 = New System.Windows.Forms.Label
        Me.lblLoop32 = New System.Windows.Forms.Label
        Me.lblRestart32 = New System.Windows.Forms.Label
        Me.lblTime32 = New System.Windows.Forms.Label
        Me.btnPlay32 = New System.Windows.Forms.Button
        Me.btnPresetPlus = New System.Windows.Forms.Button
        Me.btnPresetMinus = New System.Windows.Forms.Button
        Me.btnStop1to8 = New System.Windows.Forms.Button
        Me.btnStop9to16 = New System.Windows.Forms.Button
        Me.btnStop17to24 = New System.Windows.Forms.Button
        Me.btnStop25to32 = New System.Windows.Forms.Button
        Me.btnStopAll = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblJump1)
        Me.Panel2.Controls.Add(Me.lblHold1)
        Me.Panel2.Controls.Add(Me.lblPause1)
        Me.Panel2.Controls.Add(Me.lblLoop1)
        Me.Panel2.Controls.Add(Me.lblRestart1)
        Me.Panel2.Controls.Add(Me.lblTime1)
        Me.Panel2.Controls.Add(Me.btnPlay1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'lblJump1
        '
        resources.ApplyResources(Me.lblJump1, "lblJump1")
        Me.lblJump1.ForeColor = System.Drawing.Color.White
        Me.lblJump1.Name = "lblJump1"
        '
        'lblHold1
        '
        resources.ApplyResources(Me.lblHold1, "lblHold1")
        Me.lblHold1.ForeColor = System.Drawing.Color.White
        Me.lblHold1.Name = "lblHold1"
        '
        'lblPause1
        '
        resources.ApplyResources(Me.lblPause1, "lblPause1")
        Me.lblPause1.ForeColor = System.Drawing.Color.White
        Me.lblPause1.Name = "lblPause1"
        '
        'lblLoop1
        '
        resources.ApplyResources(Me.lblLoop1, "lblLoop1")
        Me.lblLoop1.ForeColor = System.Drawing.Color.White
        Me.lblLoop1.Name = "lblLoop1"
        '
        'lblRestart1
        '
        resources.ApplyResources(Me.lblRestart1, "lblRestart1")
        Me.lblRestart1.ForeColor = System.Drawing.Color.White
        Me.lblRestart1.Name = "lblRestart1"
        '
        'lblTime1
        '
        Me.lblTime1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime1, "lblTime1")
        Me.lblTime1.Name = "lblTime1"
        '
        'btnPlay1
        '
        Me.btnPlay1.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay1, "btnPlay1")
        Me.btnPlay1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPlay1.Name = "btnPlay1"
        Me.btnPlay1.Tag = "XC"
        Me.btnPlay1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblJump2)
        Me.Panel1.Controls.Add(Me.lblHold2)
        Me.Panel1.Controls.Add(Me.lblPause2)
        Me.Panel1.Controls.Add(Me.lblLoop2)
        Me.Panel1.Controls.Add(Me.lblRestart2)
        Me.Panel1.Controls.Add(Me.lblTime2)
        Me.Panel1.Controls.Add(Me.btnPlay2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblJump2
        '
        resources.ApplyResources(Me.lblJump2, "lblJump2")
        Me.lblJump2.ForeColor = System.Drawing.Color.White
        Me.lblJump2.Name = "lblJump2"
        '
        'lblHold2
        '
        resources.ApplyResources(Me.lblHold2, "lblHold2")
        Me.lblHold2.ForeColor = System.Drawing.Color.White
        Me.lblHold2.Name = "lblHold2"
        '
        'lblPause2
        '
        resources.ApplyResources(Me.lblPause2, "lblPause2")
        Me.lblPause2.ForeColor = System.Drawing.Color.White
        Me.lblPause2.Name = "lblPause2"
        '
        'lblLoop2
        '
        resources.ApplyResources(Me.lblLoop2, "lblLoop2")
        Me.lblLoop2.ForeColor = System.Drawing.Color.White
        Me.lblLoop2.Name = "lblLoop2"
        '
        'lblRestart2
        '
        resources.ApplyResources(Me.lblRestart2, "lblRestart2")
        Me.lblRestart2.ForeColor = System.Drawing.Color.White
        Me.lblRestart2.Name = "lblRestart2"
        '
        'lblTime2
        '
        Me.lblTime2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime2, "lblTime2")
        Me.lblTime2.Name = "lblTime2"
        '
        'btnPlay2
        '
        Me.btnPlay2.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay2, "btnPlay2")
        Me.btnPlay2.Name = "btnPlay2"
        Me.btnPlay2.Tag = "XC"
        Me.btnPlay2.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblJump3)
        Me.Panel3.Controls.Add(Me.lblHold3)
        Me.Panel3.Controls.Add(Me.lblPause3)
        Me.Panel3.Controls.Add(Me.lblLoop3)
        Me.Panel3.Controls.Add(Me.lblRestart3)
        Me.Panel3.Controls.Add(Me.lblTime3)
        Me.Panel3.Controls.Add(Me.btnPlay3)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'lblJump3
        '
        resources.ApplyResources(Me.lblJump3, "lblJump3")
        Me.lblJump3.ForeColor = System.Drawing.Color.White
        Me.lblJump3.Name = "lblJump3"
        '
        'lblHold3
        '
        resources.ApplyResources(Me.lblHold3, "lblHold3")
        Me.lblHold3.ForeColor = System.Drawing.Color.White
        Me.lblHold3.Name = "lblHold3"
        '
        'lblPause3
        '
        resources.ApplyResources(Me.lblPause3, "lblPause3")
        Me.lblPause3.ForeColor = System.Drawing.Color.White
        Me.lblPause3.Name = "lblPause3"
        '
        'lblLoop3
        '
        resources.ApplyResources(Me.lblLoop3, "lblLoop3")
        Me.lblLoop3.ForeColor = System.Drawing.Color.White
        Me.lblLoop3.Name = "lblLoop3"
        '
        'lblRestart3
        '
        resources.ApplyResources(Me.lblRestart3, "lblRestart3")
        Me.lblRestart3.ForeColor = System.Drawing.Color.White
        Me.lblRestart3.Name = "lblRestart3"
        '
        'lblTime3
        '
        Me.lblTime3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime3, "lblTime3")
        Me.lblTime3.Name = "lblTime3"
        '
        'btnPlay3
        '
        Me.btnPlay3.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay3, "btnPlay3")
        Me.btnPlay3.Name = "btnPlay3"
        Me.btnPlay3.Tag = "XC"
        Me.btnPlay3.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lblJump4)
        Me.Panel4.Controls.Add(Me.lblHold4)
        Me.Panel4.Controls.Add(Me.lblPause4)
        Me.Panel4.Controls.Add(Me.lblLoop4)
        Me.Panel4.Controls.Add(Me.lblRestart4)
        Me.Panel4.Controls.Add(Me.lblTime4)
        Me.Panel4.Controls.Add(Me.btnPlay4)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'lblJump4
        '
        resources.ApplyResources(Me.lblJump4, "lblJump4")
        Me.lblJump4.ForeColor = System.Drawing.Color.White
        Me.lblJump4.Name = "lblJump4"
        '
        'lblHold4
        '
        resources.ApplyResources(Me.lblHold4, "lblHold4")
        Me.lblHold4.ForeColor = System.Drawing.Color.White
        Me.lblHold4.Name = "lblHold4"
        '
        'lblPause4
        '
        resources.ApplyResources(Me.lblPause4, "lblPause4")
        Me.lblPause4.ForeColor = System.Drawing.Color.White
        Me.lblPause4.Name = "lblPause4"
        '
        'lblLoop4
        '
        resources.ApplyResources(Me.lblLoop4, "lblLoop4")
        Me.lblLoop4.ForeColor = System.Drawing.Color.White
        Me.lblLoop4.Name = "lblLoop4"
        '
        'lblRestart4
        '
        resources.ApplyResources(Me.lblRestart4, "lblRestart4")
        Me.lblRestart4.ForeColor = System.Drawing.Color.White
        Me.lblRestart4.Name = "lblRestart4"
        '
        'lblTime4
        '
        Me.lblTime4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime4, "lblTime4")
        Me.lblTime4.Name = "lblTime4"
        '
        'btnPlay4
        '
        Me.btnPlay4.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay4, "btnPlay4")
        Me.btnPlay4.Name = "btnPlay4"
        Me.btnPlay4.Tag = "XC"
        Me.btnPlay4.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.lblJump5)
        Me.Panel5.Controls.Add(Me.lblHold5)
        Me.Panel5.Controls.Add(Me.lblPause5)
        Me.Panel5.Controls.Add(Me.lblLoop5)
        Me.Panel5.Controls.Add(Me.lblRestart5)
        Me.Panel5.Controls.Add(Me.lblTime5)
        Me.Panel5.Controls.Add(Me.btnPlay5)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'lblJump5
        '
        resources.ApplyResources(Me.lblJump5, "lblJump5")
        Me.lblJump5.ForeColor = System.Drawing.Color.White
        Me.lblJump5.Name = "lblJump5"
        '
        'lblHold5
        '
        resources.ApplyResources(Me.lblHold5, "lblHold5")
        Me.lblHold5.ForeColor = System.Drawing.Color.White
        Me.lblHold5.Name = "lblHold5"
        '
        'lblPause5
        '
        resources.ApplyResources(Me.lblPause5, "lblPause5")
        Me.lblPause5.ForeColor = System.Drawing.Color.White
        Me.lblPause5.Name = "lblPause5"
        '
        'lblLoop5
        '
        resources.ApplyResources(Me.lblLoop5, "lblLoop5")
        Me.lblLoop5.ForeColor = System.Drawing.Color.White
        Me.lblLoop5.Name = "lblLoop5"
        '
        'lblRestart5
        '
        resources.ApplyResources(Me.lblRestart5, "lblRestart5")
        Me.lblRestart5.ForeColor = System.Drawing.Color.White
        Me.lblRestart5.Name = "lblRestart5"
        '
        'lblTime5
        '
        Me.lblTime5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime5, "lblTime5")
        Me.lblTime5.Name = "lblTime5"
        '
        'btnPlay5
        '
        Me.btnPlay5.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay5, "btnPlay5")
        Me.btnPlay5.Name = "btnPlay5"
        Me.btnPlay5.Tag = "XC"
        Me.btnPlay5.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.lblJump6)
        Me.Panel6.Controls.Add(Me.lblHold6)
        Me.Panel6.Controls.Add(Me.lblPause6)
        Me.Panel6.Controls.Add(Me.lblLoop6)
        Me.Panel6.Controls.Add(Me.lblRestart6)
        Me.Panel6.Controls.Add(Me.lblTime6)
        Me.Panel6.Controls.Add(Me.btnPlay6)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'lblJump6
        '
        resources.ApplyResources(Me.lblJump6, "lblJump6")
        Me.lblJump6.ForeColor = System.Drawing.Color.White
        Me.lblJump6.Name = "lblJump6"
        '
        'lblHold6
        '
        resources.ApplyResources(Me.lblHold6, "lblHold6")
        Me.lblHold6.ForeColor = System.Drawing.Color.White
        Me.lblHold6.Name = "lblHold6"
        '
        'lblPause6
        '
        resources.ApplyResources(Me.lblPause6, "lblPause6")
        Me.lblPause6.ForeColor = System.Drawing.Color.White
        Me.lblPause6.Name = "lblPause6"
        '
        'lblLoop6
        '
        resources.ApplyResources(Me.lblLoop6, "lblLoop6")
        Me.lblLoop6.ForeColor = System.Drawing.Color.White
        Me.lblLoop6.Name = "lblLoop6"
        '
        'lblRestart6
        '
        resources.ApplyResources(Me.lblRestart6, "lblRestart6")
        Me.lblRestart6.ForeColor = System.Drawing.Color.White
        Me.lblRestart6.Name = "lblRestart6"
        '
        'lblTime6
        '
        Me.lblTime6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime6, "lblTime6")
        Me.lblTime6.Name = "lblTime6"
        '
        'btnPlay6
        '
        Me.btnPlay6.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay6, "btnPlay6")
        Me.btnPlay6.Name = "btnPlay6"
        Me.btnPlay6.Tag = "XC"
        Me.btnPlay6.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.lblJump7)
        Me.Panel7.Controls.Add(Me.lblHold7)
        Me.Panel7.Controls.Add(Me.lblPause7)
        Me.Panel7.Controls.Add(Me.lblLoop7)
        Me.Panel7.Controls.Add(Me.lblRestart7)
        Me.Panel7.Controls.Add(Me.lblTime7)
        Me.Panel7.Controls.Add(Me.btnPlay7)
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'lblJump7
        '
        resources.ApplyResources(Me.lblJump7, "lblJump7")
        Me.lblJump7.ForeColor = System.Drawing.Color.White
        Me.lblJump7.Name = "lblJump7"
        '
        'lblHold7
        '
        resources.ApplyResources(Me.lblHold7, "lblHold7")
        Me.lblHold7.ForeColor = System.Drawing.Color.White
        Me.lblHold7.Name = "lblHold7"
        '
        'lblPause7
        '
        resources.ApplyResources(Me.lblPause7, "lblPause7")
        Me.lblPause7.ForeColor = System.Drawing.Color.White
        Me.lblPause7.Name = "lblPause7"
        '
        'lblLoop7
        '
        resources.ApplyResources(Me.lblLoop7, "lblLoop7")
        Me.lblLoop7.ForeColor = System.Drawing.Color.White
        Me.lblLoop7.Name = "lblLoop7"
        '
        'lblRestart7
        '
        resources.ApplyResources(Me.lblRestart7, "lblRestart7")
        Me.lblRestart7.ForeColor = System.Drawing.Color.White
        Me.lblRestart7.Name = "lblRestart7"
        '
        'lblTime7
        '
        Me.lblTime7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime7, "lblTime7")
        Me.lblTime7.Name = "lblTime7"
        '
        'btnPlay7
        '
        Me.btnPlay7.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay7, "btnPlay7")
        Me.btnPlay7.Name = "btnPlay7"
        Me.btnPlay7.Tag = "XC"
        Me.btnPlay7.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.lblJump8)
        Me.Panel8.Controls.Add(Me.lblHold8)
        Me.Panel8.Controls.Add(Me.lblPause8)
        Me.Panel8.Controls.Add(Me.lblLoop8)
        Me.Panel8.Controls.Add(Me.lblRestart8)
        Me.Panel8.Controls.Add(Me.lblTime8)
        Me.Panel8.Controls.Add(Me.btnPlay8)
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'lblJump8
        '
        resources.ApplyResources(Me.lblJump8, "lblJump8")
        Me.lblJump8.ForeColor = System.Drawing.Color.White
        Me.lblJump8.Name = "lblJump8"
        '
        'lblHold8
        '
        resources.ApplyResources(Me.lblHold8, "lblHold8")
        Me.lblHold8.ForeColor = System.Drawing.Color.White
        Me.lblHold8.Name = "lblHold8"
        '
        'lblPause8
        '
        resources.ApplyResources(Me.lblPause8, "lblPause8")
        Me.lblPause8.ForeColor = System.Drawing.Color.White
        Me.lblPause8.Name = "lblPause8"
        '
        'lblLoop8
        '
        resources.ApplyResources(Me.lblLoop8, "lblLoop8")
        Me.lblLoop8.ForeColor = System.Drawing.Color.White
        Me.lblLoop8.Name = "lblLoop8"
        '
        'lblRestart8
        '
        resources.ApplyResources(Me.lblRestart8, "lblRestart8")
        Me.lblRestart8.ForeColor = System.Drawing.Color.White
        Me.lblRestart8.Name = "lblRestart8"
        '
        'lblTime8
        '
        Me.lblTime8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime8, "lblTime8")
        Me.lblTime8.Name = "lblTime8"
        '
        'btnPlay8
        '
        Me.btnPlay8.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay8, "btnPlay8")
        Me.btnPlay8.Name = "btnPlay8"
        Me.btnPlay8.Tag = "XC"
        Me.btnPlay8.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.lblJump9)
        Me.Panel9.Controls.Add(Me.lblHold9)
        Me.Panel9.Controls.Add(Me.lblPause9)
        Me.Panel9.Controls.Add(Me.lblLoop9)
        Me.Panel9.Controls.Add(Me.lblRestart9)
        Me.Panel9.Controls.Add(Me.lblTime9)
        Me.Panel9.Controls.Add(Me.btnPlay9)
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Name = "Panel9"
        '
        'lblJump9
        '
        resources.ApplyResources(Me.lblJump9, "lblJump9")
        Me.lblJump9.ForeColor = System.Drawing.Color.White
        Me.lblJump9.Name = "lblJump9"
        '
        'lblHold9
        '
        resources.ApplyResources(Me.lblHold9, "lblHold9")
        Me.lblHold9.ForeColor = System.Drawing.Color.White
        Me.lblHold9.Name = "lblHold9"
        '
        'lblPause9
        '
        resources.ApplyResources(Me.lblPause9, "lblPause9")
        Me.lblPause9.ForeColor = System.Drawing.Color.White
        Me.lblPause9.Name = "lblPause9"
        '
        'lblLoop9
        '
        resources.ApplyResources(Me.lblLoop9, "lblLoop9")
        Me.lblLoop9.ForeColor = System.Drawing.Color.White
        Me.lblLoop9.Name = "lblLoop9"
        '
        'lblRestart9
        '
        resources.ApplyResources(Me.lblRestart9, "lblRestart9")
        Me.lblRestart9.ForeColor = System.Drawing.Color.White
        Me.lblRestart9.Name = "lblRestart9"
        '
        'lblTime9
        '
        Me.lblTime9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime9, "lblTime9")
        Me.lblTime9.Name = "lblTime9"
        '
        'btnPlay9
        '
        Me.btnPlay9.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay9, "btnPlay9")
        Me.btnPlay9.Name = "btnPlay9"
        Me.btnPlay9.Tag = "XC"
        Me.btnPlay9.UseVisualStyleBackColor = False
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.lblJump10)
        Me.Panel10.Controls.Add(Me.lblHold10)
        Me.Panel10.Controls.Add(Me.lblPause10)
        Me.Panel10.Controls.Add(Me.lblLoop10)
        Me.Panel10.Controls.Add(Me.lblRestart10)
        Me.Panel10.Controls.Add(Me.lblTime10)
        Me.Panel10.Controls.Add(Me.btnPlay10)
        resources.ApplyResources(Me.Panel10, "Panel10")
        Me.Panel10.Name = "Panel10"
        '
        'lblJump10
        '
        resources.ApplyResources(Me.lblJump10, "lblJump10")
        Me.lblJump10.ForeColor = System.Drawing.Color.White
        Me.lblJump10.Name = "lblJump10"
        '
        'lblHold10
        '
        resources.ApplyResources(Me.lblHold10, "lblHold10")
        Me.lblHold10.ForeColor = System.Drawing.Color.White
        Me.lblHold10.Name = "lblHold10"
        '
        'lblPause10
        '
        resources.ApplyResources(Me.lblPause10, "lblPause10")
        Me.lblPause10.ForeColor = System.Drawing.Color.White
        Me.lblPause10.Name = "lblPause10"
        '
        'lblLoop10
        '
        resources.ApplyResources(Me.lblLoop10, "lblLoop10")
        Me.lblLoop10.ForeColor = System.Drawing.Color.White
        Me.lblLoop10.Name = "lblLoop10"
        '
        'lblRestart10
        '
        resources.ApplyResources(Me.lblRestart10, "lblRestart10")
        Me.lblRestart10.ForeColor = System.Drawing.Color.White
        Me.lblRestart10.Name = "lblRestart10"
        '
        'lblTime10
        '
        Me.lblTime10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime10, "lblTime10")
        Me.lblTime10.Name = "lblTime10"
        '
        'btnPlay10
        '
        Me.btnPlay10.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay10, "btnPlay10")
        Me.btnPlay10.Name = "btnPlay10"
        Me.btnPlay10.Tag = "XC"
        Me.btnPlay10.UseVisualStyleBackColor = False
        '
        'Panel11
        '
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.lblJump11)
        Me.Panel11.Controls.Add(Me.lblHold11)
        Me.Panel11.Controls.Add(Me.lblPause11)
        Me.Panel11.Controls.Add(Me.lblLoop11)
        Me.Panel11.Controls.Add(Me.lblRestart11)
        Me.Panel11.Controls.Add(Me.lblTime11)
        Me.Panel11.Controls.Add(Me.btnPlay11)
        resources.ApplyResources(Me.Panel11, "Panel11")
        Me.Panel11.Name = "Panel11"
        '
        'lblJump11
        '
        resources.ApplyResources(Me.lblJump11, "lblJump11")
        Me.lblJump11.ForeColor = System.Drawing.Color.White
        Me.lblJump11.Name = "lblJump11"
        '
        'lblHold11
        '
        resources.ApplyResources(Me.lblHold11, "lblHold11")
        Me.lblHold11.ForeColor = System.Drawing.Color.White
        Me.lblHold11.Name = "lblHold11"
        '
        'lblPause11
        '
        resources.ApplyResources(Me.lblPause11, "lblPause11")
        Me.lblPause11.ForeColor = System.Drawing.Color.White
        Me.lblPause11.Name = "lblPause11"
        '
        'lblLoop11
        '
        resources.ApplyResources(Me.lblLoop11, "lblLoop11")
        Me.lblLoop11.ForeColor = System.Drawing.Color.White
        Me.lblLoop11.Name = "lblLoop11"
        '
        'lblRestart11
        '
        resources.ApplyResources(Me.lblRestart11, "lblRestart11")
        Me.lblRestart11.ForeColor = System.Drawing.Color.White
        Me.lblRestart11.Name = "lblRestart11"
        '
        'lblTime11
        '
        Me.lblTime11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime11, "lblTime11")
        Me.lblTime11.Name = "lblTime11"
        '
        'btnPlay11
        '
        Me.btnPlay11.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay11, "btnPlay11")
        Me.btnPlay11.Name = "btnPlay11"
        Me.btnPlay11.Tag = "XC"
        Me.btnPlay11.UseVisualStyleBackColor = False
        '
        'Panel12
        '
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.lblJump12)
        Me.Panel12.Controls.Add(Me.lblHold12)
        Me.Panel12.Controls.Add(Me.lblPause12)
        Me.Panel12.Controls.Add(Me.lblLoop12)
        Me.Panel12.Controls.Add(Me.lblRestart12)
        Me.Panel12.Controls.Add(Me.lblTime12)
        Me.Panel12.Controls.Add(Me.btnPlay12)
        resources.ApplyResources(Me.Panel12, "Panel12")
        Me.Panel12.Name = "Panel12"
        '
        'lblJump12
        '
        resources.ApplyResources(Me.lblJump12, "lblJump12")
        Me.lblJump12.ForeColor = System.Drawing.Color.White
        Me.lblJump12.Name = "lblJump12"
        '
        'lblHold12
        '
        resources.ApplyResources(Me.lblHold12, "lblHold12")
        Me.lblHold12.ForeColor = System.Drawing.Color.White
        Me.lblHold12.Name = "lblHold12"
        '
        'lblPause12
        '
        resources.ApplyResources(Me.lblPause12, "lblPause12")
        Me.lblPause12.ForeColor = System.Drawing.Color.White
        Me.lblPause12.Name = "lblPause12"
        '
        'lblLoop12
        '
        resources.ApplyResources(Me.lblLoop12, "lblLoop12")
        Me.lblLoop12.ForeColor = System.Drawing.Color.White
        Me.lblLoop12.Name = "lblLoop12"
        '
        'lblRestart12
        '
        resources.ApplyResources(Me.lblRestart12, "lblRestart12")
        Me.lblRestart12.ForeColor = System.Drawing.Color.White
        Me.lblRestart12.Name = "lblRestart12"
        '
        'lblTime12
        '
        Me.lblTime12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime12, "lblTime12")
        Me.lblTime12.Name = "lblTime12"
        '
        'btnPlay12
        '
        Me.btnPlay12.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay12, "btnPlay12")
        Me.btnPlay12.Name = "btnPlay12"
        Me.btnPlay12.Tag = "XC"
        Me.btnPlay12.UseVisualStyleBackColor = False
        '
        'Panel13
        '
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.lblJump13)
        Me.Panel13.Controls.Add(Me.lblHold13)
        Me.Panel13.Controls.Add(Me.lblPause13)
        Me.Panel13.Controls.Add(Me.lblLoop13)
        Me.Panel13.Controls.Add(Me.lblRestart13)
        Me.Panel13.Controls.Add(Me.lblTime13)
        Me.Panel13.Controls.Add(Me.btnPlay13)
        resources.ApplyResources(Me.Panel13, "Panel13")
        Me.Panel13.Name = "Panel13"
        '
        'lblJump13
        '
        resources.ApplyResources(Me.lblJump13, "lblJump13")
        Me.lblJump13.ForeColor = System.Drawing.Color.White
        Me.lblJump13.Name = "lblJump13"
        '
        'lblHold13
        '
        resources.ApplyResources(Me.lblHold13, "lblHold13")
        Me.lblHold13.ForeColor = System.Drawing.Color.White
        Me.lblHold13.Name = "lblHold13"
        '
        'lblPause13
        '
        resources.ApplyResources(Me.lblPause13, "lblPause13")
        Me.lblPause13.ForeColor = System.Drawing.Color.White
        Me.lblPause13.Name = "lblPause13"
        '
        'lblLoop13
        '
        resources.ApplyResources(Me.lblLoop13, "lblLoop13")
        Me.lblLoop13.ForeColor = System.Drawing.Color.White
        Me.lblLoop13.Name = "lblLoop13"
        '
        'lblRestart13
        '
        resources.ApplyResources(Me.lblRestart13, "lblRestart13")
        Me.lblRestart13.ForeColor = System.Drawing.Color.White
        Me.lblRestart13.Name = "lblRestart13"
        '
        'lblTime13
        '
        Me.lblTime13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime13, "lblTime13")
        Me.lblTime13.Name = "lblTime13"
        '
        'btnPlay13
        '
        Me.btnPlay13.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay13, "btnPlay13")
        Me.btnPlay13.Name = "btnPlay13"
        Me.btnPlay13.Tag = "XC"
        Me.btnPlay13.UseVisualStyleBackColor = False
        '
        'Panel14
        '
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.lblJump14)
        Me.Panel14.Controls.Add(Me.lblHold14)
        Me.Panel14.Controls.Add(Me.lblPause14)
        Me.Panel14.Controls.Add(Me.lblLoop14)
        Me.Panel14.Controls.Add(Me.lblRestart14)
        Me.Panel14.Controls.Add(Me.lblTime14)
        Me.Panel14.Controls.Add(Me.btnPlay14)
        resources.ApplyResources(Me.Panel14, "Panel14")
        Me.Panel14.Name = "Panel14"
        '
        'lblJump14
        '
        resources.ApplyResources(Me.lblJump14, "lblJump14")
        Me.lblJump14.ForeColor = System.Drawing.Color.White
        Me.lblJump14.Name = "lblJump14"
        '
        'lblHold14
        '
        resources.ApplyResources(Me.lblHold14, "lblHold14")
        Me.lblHold14.ForeColor = System.Drawing.Color.White
        Me.lblHold14.Name = "lblHold14"
        '
        'lblPause14
        '
        resources.ApplyResources(Me.lblPause14, "lblPause14")
        Me.lblPause14.ForeColor = System.Drawing.Color.White
        Me.lblPause14.Name = "lblPause14"
        '
        'lblLoop14
        '
        resources.ApplyResources(Me.lblLoop14, "lblLoop14")
        Me.lblLoop14.ForeColor = System.Drawing.Color.White
        Me.lblLoop14.Name = "lblLoop14"
        '
        'lblRestart14
        '
        resources.ApplyResources(Me.lblRestart14, "lblRestart14")
        Me.lblRestart14.ForeColor = System.Drawing.Color.White
        Me.lblRestart14.Name = "lblRestart14"
        '
        'lblTime14
        '
        Me.lblTime14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime14, "lblTime14")
        Me.lblTime14.Name = "lblTime14"
        '
        'btnPlay14
        '
        Me.btnPlay14.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay14, "btnPlay14")
        Me.btnPlay14.Name = "btnPlay14"
        Me.btnPlay14.Tag = "XC"
        Me.btnPlay14.UseVisualStyleBackColor = False
        '
        'Panel15
        '
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.lblJump15)
        Me.Panel15.Controls.Add(Me.lblHold15)
        Me.Panel15.Controls.Add(Me.lblPause15)
        Me.Panel15.Controls.Add(Me.lblLoop15)
        Me.Panel15.Controls.Add(Me.lblRestart15)
        Me.Panel15.Controls.Add(Me.lblTime15)
        Me.Panel15.Controls.Add(Me.btnPlay15)
        resources.ApplyResources(Me.Panel15, "Panel15")
        Me.Panel15.Name = "Panel15"
        '
        'lblJump15
        '
        resources.ApplyResources(Me.lblJump15, "lblJump15")
        Me.lblJump15.ForeColor = System.Drawing.Color.White
        Me.lblJump15.Name = "lblJump15"
        '
        'lblHold15
        '
        resources.ApplyResources(Me.lblHold15, "lblHold15")
        Me.lblHold15.ForeColor = System.Drawing.Color.White
        Me.lblHold15.Name = "lblHold15"
        '
        'lblPause15
        '
        resources.ApplyResources(Me.lblPause15, "lblPause15")
        Me.lblPause15.ForeColor = System.Drawing.Color.White
        Me.lblPause15.Name = "lblPause15"
        '
        'lblLoop15
        '
        resources.ApplyResources(Me.lblLoop15, "lblLoop15")
        Me.lblLoop15.ForeColor = System.Drawing.Color.White
        Me.lblLoop15.Name = "lblLoop15"
        '
        'lblRestart15
        '
        resources.ApplyResources(Me.lblRestart15, "lblRestart15")
        Me.lblRestart15.ForeColor = System.Drawing.Color.White
        Me.lblRestart15.Name = "lblRestart15"
        '
        'lblTime15
        '
        Me.lblTime15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime15, "lblTime15")
        Me.lblTime15.Name = "lblTime15"
        '
        'btnPlay15
        '
        Me.btnPlay15.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay15, "btnPlay15")
        Me.btnPlay15.Name = "btnPlay15"
        Me.btnPlay15.Tag = "XC"
        Me.btnPlay15.UseVisualStyleBackColor = False
        '
        'Panel16
        '
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.lblJump16)
        Me.Panel16.Controls.Add(Me.lblHold16)
        Me.Panel16.Controls.Add(Me.lblPause16)
        Me.Panel16.Controls.Add(Me.lblLoop16)
        Me.Panel16.Controls.Add(Me.lblRestart16)
        Me.Panel16.Controls.Add(Me.lblTime16)
        Me.Panel16.Controls.Add(Me.btnPlay16)
        resources.ApplyResources(Me.Panel16, "Panel16")
        Me.Panel16.Name = "Panel16"
        '
        'lblJump16
        '
        resources.ApplyResources(Me.lblJump16, "lblJump16")
        Me.lblJump16.ForeColor = System.Drawing.Color.White
        Me.lblJump16.Name = "lblJump16"
        '
        'lblHold16
        '
        resources.ApplyResources(Me.lblHold16, "lblHold16")
        Me.lblHold16.ForeColor = System.Drawing.Color.White
        Me.lblHold16.Name = "lblHold16"
        '
        'lblPause16
        '
        resources.ApplyResources(Me.lblPause16, "lblPause16")
        Me.lblPause16.ForeColor = System.Drawing.Color.White
        Me.lblPause16.Name = "lblPause16"
        '
        'lblLoop16
        '
        resources.ApplyResources(Me.lblLoop16, "lblLoop16")
        Me.lblLoop16.ForeColor = System.Drawing.Color.White
        Me.lblLoop16.Name = "lblLoop16"
        '
        'lblRestart16
        '
        resources.ApplyResources(Me.lblRestart16, "lblRestart16")
        Me.lblRestart16.ForeColor = System.Drawing.Color.White
        Me.lblRestart16.Name = "lblRestart16"
        '
        'lblTime16
        '
        Me.lblTime16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime16, "lblTime16")
        Me.lblTime16.Name = "lblTime16"
        '
        'btnPlay16
        '
        Me.btnPlay16.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay16, "btnPlay16")
        Me.btnPlay16.Name = "btnPlay16"
        Me.btnPlay16.Tag = "XC"
        Me.btnPlay16.UseVisualStyleBackColor = False
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.lblJump17)
        Me.Panel17.Controls.Add(Me.lblHold17)
        Me.Panel17.Controls.Add(Me.lblPause17)
        Me.Panel17.Controls.Add(Me.lblLoop17)
        Me.Panel17.Controls.Add(Me.lblRestart17)
        Me.Panel17.Controls.Add(Me.lblTime17)
        Me.Panel17.Controls.Add(Me.btnPlay17)
        resources.ApplyResources(Me.Panel17, "Panel17")
        Me.Panel17.Name = "Panel17"
        '
        'lblJump17
        '
        resources.ApplyResources(Me.lblJump17, "lblJump17")
        Me.lblJump17.ForeColor = System.Drawing.Color.White
        Me.lblJump17.Name = "lblJump17"
        '
        'lblHold17
        '
        resources.ApplyResources(Me.lblHold17, "lblHold17")
        Me.lblHold17.ForeColor = System.Drawing.Color.White
        Me.lblHold17.Name = "lblHold17"
        '
        'lblPause17
        '
        resources.ApplyResources(Me.lblPause17, "lblPause17")
        Me.lblPause17.ForeColor = System.Drawing.Color.White
        Me.lblPause17.Name = "lblPause17"
        '
        'lblLoop17
        '
        resources.ApplyResources(Me.lblLoop17, "lblLoop17")
        Me.lblLoop17.ForeColor = System.Drawing.Color.White
        Me.lblLoop17.Name = "lblLoop17"
        '
        'lblRestart17
        '
        resources.ApplyResources(Me.lblRestart17, "lblRestart17")
        Me.lblRestart17.ForeColor = System.Drawing.Color.White
        Me.lblRestart17.Name = "lblRestart17"
        '
        'lblTime17
        '
        Me.lblTime17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime17, "lblTime17")
        Me.lblTime17.Name = "lblTime17"
        '
        'btnPlay17
        '
        Me.btnPlay17.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay17, "btnPlay17")
        Me.btnPlay17.Name = "btnPlay17"
        Me.btnPlay17.Tag = "XC"
        Me.btnPlay17.UseVisualStyleBackColor = False
        '
        'Panel18
        '
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Controls.Add(Me.lblJump18)
        Me.Panel18.Controls.Add(Me.lblHold18)
        Me.Panel18.Controls.Add(Me.lblPause18)
        Me.Panel18.Controls.Add(Me.lblLoop18)
        Me.Panel18.Controls.Add(Me.lblRestart18)
        Me.Panel18.Controls.Add(Me.lblTime18)
        Me.Panel18.Controls.Add(Me.btnPlay18)
        resources.ApplyResources(Me.Panel18, "Panel18")
        Me.Panel18.Name = "Panel18"
        '
        'lblJump18
        '
        resources.ApplyResources(Me.lblJump18, "lblJump18")
        Me.lblJump18.ForeColor = System.Drawing.Color.White
        Me.lblJump18.Name = "lblJump18"
        '
        'lblHold18
        '
        resources.ApplyResources(Me.lblHold18, "lblHold18")
        Me.lblHold18.ForeColor = System.Drawing.Color.White
        Me.lblHold18.Name = "lblHold18"
        '
        'lblPause18
        '
        resources.ApplyResources(Me.lblPause18, "lblPause18")
        Me.lblPause18.ForeColor = System.Drawing.Color.White
        Me.lblPause18.Name = "lblPause18"
        '
        'lblLoop18
        '
        resources.ApplyResources(Me.lblLoop18, "lblLoop18")
        Me.lblLoop18.ForeColor = System.Drawing.Color.White
        Me.lblLoop18.Name = "lblLoop18"
        '
        'lblRestart18
        '
        resources.ApplyResources(Me.lblRestart18, "lblRestart18")
        Me.lblRestart18.ForeColor = System.Drawing.Color.White
        Me.lblRestart18.Name = "lblRestart18"
        '
        'lblTime18
        '
        Me.lblTime18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime18, "lblTime18")
        Me.lblTime18.Name = "lblTime18"
        '
        'btnPlay18
        '
        Me.btnPlay18.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay18, "btnPlay18")
        Me.btnPlay18.Name = "btnPlay18"
        Me.btnPlay18.Tag = "XC"
        Me.btnPlay18.UseVisualStyleBackColor = False
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.lblJump19)
        Me.Panel19.Controls.Add(Me.lblHold19)
        Me.Panel19.Controls.Add(Me.lblPause19)
        Me.Panel19.Controls.Add(Me.lblLoop19)
        Me.Panel19.Controls.Add(Me.lblRestart19)
        Me.Panel19.Controls.Add(Me.lblTime19)
        Me.Panel19.Controls.Add(Me.btnPlay19)
        resources.ApplyResources(Me.Panel19, "Panel19")
        Me.Panel19.Name = "Panel19"
        '
        'lblJump19
        '
        resources.ApplyResources(Me.lblJump19, "lblJump19")
        Me.lblJump19.ForeColor = System.Drawing.Color.White
        Me.lblJump19.Name = "lblJump19"
        '
        'lblHold19
        '
        resources.ApplyResources(Me.lblHold19, "lblHold19")
        Me.lblHold19.ForeColor = System.Drawing.Color.White
        Me.lblHold19.Name = "lblHold19"
        '
        'lblPause19
        '
        resources.ApplyResources(Me.lblPause19, "lblPause19")
        Me.lblPause19.ForeColor = System.Drawing.Color.White
        Me.lblPause19.Name = "lblPause19"
        '
        'lblLoop19
        '
        resources.ApplyResources(Me.lblLoop19, "lblLoop19")
        Me.lblLoop19.ForeColor = System.Drawing.Color.White
        Me.lblLoop19.Name = "lblLoop19"
        '
        'lblRestart19
        '
        resources.ApplyResources(Me.lblRestart19, "lblRestart19")
        Me.lblRestart19.ForeColor = System.Drawing.Color.White
        Me.lblRestart19.Name = "lblRestart19"
        '
        'lblTime19
        '
        Me.lblTime19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime19, "lblTime19")
        Me.lblTime19.Name = "lblTime19"
        '
        'btnPlay19
        '
        Me.btnPlay19.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay19, "btnPlay19")
        Me.btnPlay19.Name = "btnPlay19"
        Me.btnPlay19.Tag = "XC"
        Me.btnPlay19.UseVisualStyleBackColor = False
        '
        'Panel20
        '
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel20.Controls.Add(Me.lblJump20)
        Me.Panel20.Controls.Add(Me.lblHold20)
        Me.Panel20.Controls.Add(Me.lblPause20)
        Me.Panel20.Controls.Add(Me.lblLoop20)
        Me.Panel20.Controls.Add(Me.lblRestart20)
        Me.Panel20.Controls.Add(Me.lblTime20)
        Me.Panel20.Controls.Add(Me.btnPlay20)
        resources.ApplyResources(Me.Panel20, "Panel20")
        Me.Panel20.Name = "Panel20"
        '
        'lblJump20
        '
        resources.ApplyResources(Me.lblJump20, "lblJump20")
        Me.lblJump20.ForeColor = System.Drawing.Color.White
        Me.lblJump20.Name = "lblJump20"
        '
        'lblHold20
        '
        resources.ApplyResources(Me.lblHold20, "lblHold20")
        Me.lblHold20.ForeColor = System.Drawing.Color.White
        Me.lblHold20.Name = "lblHold20"
        '
        'lblPause20
        '
        resources.ApplyResources(Me.lblPause20, "lblPause20")
        Me.lblPause20.ForeColor = System.Drawing.Color.White
        Me.lblPause20.Name = "lblPause20"
        '
        'lblLoop20
        '
        resources.ApplyResources(Me.lblLoop20, "lblLoop20")
        Me.lblLoop20.ForeColor = System.Drawing.Color.White
        Me.lblLoop20.Name = "lblLoop20"
        '
        'lblRestart20
        '
        resources.ApplyResources(Me.lblRestart20, "lblRestart20")
        Me.lblRestart20.ForeColor = System.Drawing.Color.White
        Me.lblRestart20.Name = "lblRestart20"
        '
        'lblTime20
        '
        Me.lblTime20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime20, "lblTime20")
        Me.lblTime20.Name = "lblTime20"
        '
        'btnPlay20
        '
        Me.btnPlay20.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay20, "btnPlay20")
        Me.btnPlay20.Name = "btnPlay20"
        Me.btnPlay20.Tag = "XC"
        Me.btnPlay20.UseVisualStyleBackColor = False
        '
        'Panel21
        '
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel21.Controls.Add(Me.lblJump21)
        Me.Panel21.Controls.Add(Me.lblHold21)
        Me.Panel21.Controls.Add(Me.lblPause21)
        Me.Panel21.Controls.Add(Me.lblLoop21)
        Me.Panel21.Controls.Add(Me.lblRestart21)
        Me.Panel21.Controls.Add(Me.lblTime21)
        Me.Panel21.Controls.Add(Me.btnPlay21)
        resources.ApplyResources(Me.Panel21, "Panel21")
        Me.Panel21.Name = "Panel21"
        '
        'lblJump21
        '
        resources.ApplyResources(Me.lblJump21, "lblJump21")
        Me.lblJump21.ForeColor = System.Drawing.Color.White
        Me.lblJump21.Name = "lblJump21"
        '
        'lblHold21
        '
        resources.ApplyResources(Me.lblHold21, "lblHold21")
        Me.lblHold21.ForeColor = System.Drawing.Color.White
        Me.lblHold21.Name = "lblHold21"
        '
        'lblPause21
        '
        resources.ApplyResources(Me.lblPause21, "lblPause21")
        Me.lblPause21.ForeColor = System.Drawing.Color.White
        Me.lblPause21.Name = "lblPause21"
        '
        'lblLoop21
        '
        resources.ApplyResources(Me.lblLoop21, "lblLoop21")
        Me.lblLoop21.ForeColor = System.Drawing.Color.White
        Me.lblLoop21.Name = "lblLoop21"
        '
        'lblRestart21
        '
        resources.ApplyResources(Me.lblRestart21, "lblRestart21")
        Me.lblRestart21.ForeColor = System.Drawing.Color.White
        Me.lblRestart21.Name = "lblRestart21"
        '
        'lblTime21
        '
        Me.lblTime21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime21, "lblTime21")
        Me.lblTime21.Name = "lblTime21"
        '
        'btnPlay21
        '
        Me.btnPlay21.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay21, "btnPlay21")
        Me.btnPlay21.Name = "btnPlay21"
        Me.btnPlay21.Tag = "XC"
        Me.btnPlay21.UseVisualStyleBackColor = False
        '
        'Panel22
        '
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Controls.Add(Me.lblJump22)
        Me.Panel22.Controls.Add(Me.lblHold22)
        Me.Panel22.Controls.Add(Me.lblPause22)
        Me.Panel22.Controls.Add(Me.lblLoop22)
        Me.Panel22.Controls.Add(Me.lblRestart22)
        Me.Panel22.Controls.Add(Me.lblTime22)
        Me.Panel22.Controls.Add(Me.btnPlay22)
        resources.ApplyResources(Me.Panel22, "Panel22")
        Me.Panel22.Name = "Panel22"
        '
        'lblJump22
        '
        resources.ApplyResources(Me.lblJump22, "lblJump22")
        Me.lblJump22.ForeColor = System.Drawing.Color.White
        Me.lblJump22.Name = "lblJump22"
        '
        'lblHold22
        '
        resources.ApplyResources(Me.lblHold22, "lblHold22")
        Me.lblHold22.ForeColor = System.Drawing.Color.White
        Me.lblHold22.Name = "lblHold22"
        '
        'lblPause22
        '
        resources.ApplyResources(Me.lblPause22, "lblPause22")
        Me.lblPause22.ForeColor = System.Drawing.Color.White
        Me.lblPause22.Name = "lblPause22"
        '
        'lblLoop22
        '
        resources.ApplyResources(Me.lblLoop22, "lblLoop22")
        Me.lblLoop22.ForeColor = System.Drawing.Color.White
        Me.lblLoop22.Name = "lblLoop22"
        '
        'lblRestart22
        '
        resources.ApplyResources(Me.lblRestart22, "lblRestart22")
        Me.lblRestart22.ForeColor = System.Drawing.Color.White
        Me.lblRestart22.Name = "lblRestart22"
        '
        'lblTime22
        '
        Me.lblTime22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime22, "lblTime22")
        Me.lblTime22.Name = "lblTime22"
        '
        'btnPlay22
        '
        Me.btnPlay22.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay22, "btnPlay22")
        Me.btnPlay22.Name = "btnPlay22"
        Me.btnPlay22.Tag = "XC"
        Me.btnPlay22.UseVisualStyleBackColor = False
        '
        'Panel23
        '
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel23.Controls.Add(Me.lblJump23)
        Me.Panel23.Controls.Add(Me.lblHold23)
        Me.Panel23.Controls.Add(Me.lblPause23)
        Me.Panel23.Controls.Add(Me.lblLoop23)
        Me.Panel23.Controls.Add(Me.lblRestart23)
        Me.Panel23.Controls.Add(Me.lblTime23)
        Me.Panel23.Controls.Add(Me.btnPlay23)
        resources.ApplyResources(Me.Panel23, "Panel23")
        Me.Panel23.Name = "Panel23"
        '
        'lblJump23
        '
        resources.ApplyResources(Me.lblJump23, "lblJump23")
        Me.lblJump23.ForeColor = System.Drawing.Color.White
        Me.lblJump23.Name = "lblJump23"
        '
        'lblHold23
        '
        resources.ApplyResources(Me.lblHold23, "lblHold23")
        Me.lblHold23.ForeColor = System.Drawing.Color.White
        Me.lblHold23.Name = "lblHold23"
        '
        'lblPause23
        '
        resources.ApplyResources(Me.lblPause23, "lblPause23")
        Me.lblPause23.ForeColor = System.Drawing.Color.White
        Me.lblPause23.Name = "lblPause23"
        '
        'lblLoop23
        '
        resources.ApplyResources(Me.lblLoop23, "lblLoop23")
        Me.lblLoop23.ForeColor = System.Drawing.Color.White
        Me.lblLoop23.Name = "lblLoop23"
        '
        'lblRestart23
        '
        resources.ApplyResources(Me.lblRestart23, "lblRestart23")
        Me.lblRestart23.ForeColor = System.Drawing.Color.White
        Me.lblRestart23.Name = "lblRestart23"
        '
        'lblTime23
        '
        Me.lblTime23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime23, "lblTime23")
        Me.lblTime23.Name = "lblTime23"
        '
        'btnPlay23
        '
        Me.btnPlay23.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay23, "btnPlay23")
        Me.btnPlay23.Name = "btnPlay23"
        Me.btnPlay23.Tag = "XC"
        Me.btnPlay23.UseVisualStyleBackColor = False
        '
        'Panel24
        '
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Controls.Add(Me.lblJump24)
        Me.Panel24.Controls.Add(Me.lblHold24)
        Me.Panel24.Controls.Add(Me.lblPause24)
        Me.Panel24.Controls.Add(Me.lblLoop24)
        Me.Panel24.Controls.Add(Me.lblRestart24)
        Me.Panel24.Controls.Add(Me.lblTime24)
        Me.Panel24.Controls.Add(Me.btnPlay24)
        resources.ApplyResources(Me.Panel24, "Panel24")
        Me.Panel24.Name = "Panel24"
        '
        'lblJump24
        '
        resources.ApplyResources(Me.lblJump24, "lblJump24")
        Me.lblJump24.ForeColor = System.Drawing.Color.White
        Me.lblJump24.Name = "lblJump24"
        '
        'lblHold24
        '
        resources.ApplyResources(Me.lblHold24, "lblHold24")
        Me.lblHold24.ForeColor = System.Drawing.Color.White
        Me.lblHold24.Name = "lblHold24"
        '
        'lblPause24
        '
        resources.ApplyResources(Me.lblPause24, "lblPause24")
        Me.lblPause24.ForeColor = System.Drawing.Color.White
        Me.lblPause24.Name = "lblPause24"
        '
        'lblLoop24
        '
        resources.ApplyResources(Me.lblLoop24, "lblLoop24")
        Me.lblLoop24.ForeColor = System.Drawing.Color.White
        Me.lblLoop24.Name = "lblLoop24"
        '
        'lblRestart24
        '
        resources.ApplyResources(Me.lblRestart24, "lblRestart24")
        Me.lblRestart24.ForeColor = System.Drawing.Color.White
        Me.lblRestart24.Name = "lblRestart24"
        '
        'lblTime24
        '
        Me.lblTime24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime24, "lblTime24")
        Me.lblTime24.Name = "lblTime24"
        '
        'btnPlay24
        '
        Me.btnPlay24.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay24, "btnPlay24")
        Me.btnPlay24.Name = "btnPlay24"
        Me.btnPlay24.Tag = "XC"
        Me.btnPlay24.UseVisualStyleBackColor = False
        '
        'Panel25
        '
        Me.Panel25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel25.Controls.Add(Me.lblJump25)
        Me.Panel25.Controls.Add(Me.lblHold25)
        Me.Panel25.Controls.Add(Me.lblPause25)
        Me.Panel25.Controls.Add(Me.lblLoop25)
        Me.Panel25.Controls.Add(Me.lblRestart25)
        Me.Panel25.Controls.Add(Me.lblTime25)
        Me.Panel25.Controls.Add(Me.btnPlay25)
        resources.ApplyResources(Me.Panel25, "Panel25")
        Me.Panel25.Name = "Panel25"
        '
        'lblJump25
        '
        resources.ApplyResources(Me.lblJump25, "lblJump25")
        Me.lblJump25.ForeColor = System.Drawing.Color.White
        Me.lblJump25.Name = "lblJump25"
        '
        'lblHold25
        '
        resources.ApplyResources(Me.lblHold25, "lblHold25")
        Me.lblHold25.ForeColor = System.Drawing.Color.White
        Me.lblHold25.Name = "lblHold25"
        '
        'lblPause25
        '
        resources.ApplyResources(Me.lblPause25, "lblPause25")
        Me.lblPause25.ForeColor = System.Drawing.Color.White
        Me.lblPause25.Name = "lblPause25"
        '
        'lblLoop25
        '
        resources.ApplyResources(Me.lblLoop25, "lblLoop25")
        Me.lblLoop25.ForeColor = System.Drawing.Color.White
        Me.lblLoop25.Name = "lblLoop25"
        '
        'lblRestart25
        '
        resources.ApplyResources(Me.lblRestart25, "lblRestart25")
        Me.lblRestart25.ForeColor = System.Drawing.Color.White
        Me.lblRestart25.Name = "lblRestart25"
        '
        'lblTime25
        '
        Me.lblTime25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime25, "lblTime25")
        Me.lblTime25.Name = "lblTime25"
        Me.lblTime25.Tag = ""
        '
        'btnPlay25
        '
        Me.btnPlay25.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay25, "btnPlay25")
        Me.btnPlay25.Name = "btnPlay25"
        Me.btnPlay25.Tag = "XC"
        Me.btnPlay25.UseVisualStyleBackColor = False
        '
        'Panel26
        '
        Me.Panel26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel26.Controls.Add(Me.lblJump26)
        Me.Panel26.Controls.Add(Me.lblHold26)
        Me.Panel26.Controls.Add(Me.lblPause26)
        Me.Panel26.Controls.Add(Me.lblLoop26)
        Me.Panel26.Controls.Add(Me.lblRestart26)
        Me.Panel26.Controls.Add(Me.lblTime26)
        Me.Panel26.Controls.Add(Me.btnPlay26)
        resources.ApplyResources(Me.Panel26, "Panel26")
        Me.Panel26.Name = "Panel26"
        '
        'lblJump26
        '
        resources.ApplyResources(Me.lblJump26, "lblJump26")
        Me.lblJump26.ForeColor = System.Drawing.Color.White
        Me.lblJump26.Name = "lblJump26"
        '
        'lblHold26
        '
        resources.ApplyResources(Me.lblHold26, "lblHold26")
        Me.lblHold26.ForeColor = System.Drawing.Color.White
        Me.lblHold26.Name = "lblHold26"
        '
        'lblPause26
        '
        resources.ApplyResources(Me.lblPause26, "lblPause26")
        Me.lblPause26.ForeColor = System.Drawing.Color.White
        Me.lblPause26.Name = "lblPause26"
        '
        'lblLoop26
        '
        resources.ApplyResources(Me.lblLoop26, "lblLoop26")
        Me.lblLoop26.ForeColor = System.Drawing.Color.White
        Me.lblLoop26.Name = "lblLoop26"
        '
        'lblRestart26
        '
        resources.ApplyResources(Me.lblRestart26, "lblRestart26")
        Me.lblRestart26.ForeColor = System.Drawing.Color.White
        Me.lblRestart26.Name = "lblRestart26"
        '
        'lblTime26
        '
        Me.lblTime26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime26, "lblTime26")
        Me.lblTime26.Name = "lblTime26"
        '
        'btnPlay26
        '
        Me.btnPlay26.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay26, "btnPlay26")
        Me.btnPlay26.Name = "btnPlay26"
        Me.btnPlay26.Tag = "XC"
        Me.btnPlay26.UseVisualStyleBackColor = False
        '
        'Panel27
        '
        Me.Panel27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel27.Controls.Add(Me.lblJump27)
        Me.Panel27.Controls.Add(Me.lblHold27)
        Me.Panel27.Controls.Add(Me.lblPause27)
        Me.Panel27.Controls.Add(Me.lblLoop27)
        Me.Panel27.Controls.Add(Me.lblRestart27)
        Me.Panel27.Controls.Add(Me.lblTime27)
        Me.Panel27.Controls.Add(Me.btnPlay27)
        resources.ApplyResources(Me.Panel27, "Panel27")
        Me.Panel27.Name = "Panel27"
        '
        'lblJump27
        '
        resources.ApplyResources(Me.lblJump27, "lblJump27")
        Me.lblJump27.ForeColor = System.Drawing.Color.White
        Me.lblJump27.Name = "lblJump27"
        '
        'lblHold27
        '
        resources.ApplyResources(Me.lblHold27, "lblHold27")
        Me.lblHold27.ForeColor = System.Drawing.Color.White
        Me.lblHold27.Name = "lblHold27"
        '
        'lblPause27
        '
        resources.ApplyResources(Me.lblPause27, "lblPause27")
        Me.lblPause27.ForeColor = System.Drawing.Color.White
        Me.lblPause27.Name = "lblPause27"
        '
        'lblLoop27
        '
        resources.ApplyResources(Me.lblLoop27, "lblLoop27")
        Me.lblLoop27.ForeColor = System.Drawing.Color.White
        Me.lblLoop27.Name = "lblLoop27"
        '
        'lblRestart27
        '
        resources.ApplyResources(Me.lblRestart27, "lblRestart27")
        Me.lblRestart27.ForeColor = System.Drawing.Color.White
        Me.lblRestart27.Name = "lblRestart27"
        '
        'lblTime27
        '
        Me.lblTime27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime27, "lblTime27")
        Me.lblTime27.Name = "lblTime27"
        '
        'btnPlay27
        '
        Me.btnPlay27.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay27, "btnPlay27")
        Me.btnPlay27.Name = "btnPlay27"
        Me.btnPlay27.Tag = "XC"
        Me.btnPlay27.UseVisualStyleBackColor = False
        '
        'Panel28
        '
        Me.Panel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel28.Controls.Add(Me.lblJump28)
        Me.Panel28.Controls.Add(Me.lblHold28)
        Me.Panel28.Controls.Add(Me.lblPause28)
        Me.Panel28.Controls.Add(Me.lblLoop28)
        Me.Panel28.Controls.Add(Me.lblRestart28)
        Me.Panel28.Controls.Add(Me.lblTime28)
        Me.Panel28.Controls.Add(Me.btnPlay28)
        resources.ApplyResources(Me.Panel28, "Panel28")
        Me.Panel28.Name = "Panel28"
        '
        'lblJump28
        '
        resources.ApplyResources(Me.lblJump28, "lblJump28")
        Me.lblJump28.ForeColor = System.Drawing.Color.White
        Me.lblJump28.Name = "lblJump28"
        '
        'lblHold28
        '
        resources.ApplyResources(Me.lblHold28, "lblHold28")
        Me.lblHold28.ForeColor = System.Drawing.Color.White
        Me.lblHold28.Name = "lblHold28"
        '
        'lblPause28
        '
        resources.ApplyResources(Me.lblPause28, "lblPause28")
        Me.lblPause28.ForeColor = System.Drawing.Color.White
        Me.lblPause28.Name = "lblPause28"
        '
        'lblLoop28
        '
        resources.ApplyResources(Me.lblLoop28, "lblLoop28")
        Me.lblLoop28.ForeColor = System.Drawing.Color.White
        Me.lblLoop28.Name = "lblLoop28"
        '
        'lblRestart28
        '
        resources.ApplyResources(Me.lblRestart28, "lblRestart28")
        Me.lblRestart28.ForeColor = System.Drawing.Color.White
        Me.lblRestart28.Name = "lblRestart28"
        '
        'lblTime28
        '
        Me.lblTime28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime28, "lblTime28")
        Me.lblTime28.Name = "lblTime28"
        '
        'btnPlay28
        '
        Me.btnPlay28.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay28, "btnPlay28")
        Me.btnPlay28.Name = "btnPlay28"
        Me.btnPlay28.Tag = "XC"
        Me.btnPlay28.UseVisualStyleBackColor = False
        '
        'Panel29
        '
        Me.Panel29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel29.Controls.Add(Me.lblJump29)
        Me.Panel29.Controls.Add(Me.lblHold29)
        Me.Panel29.Controls.Add(Me.lblPause29)
        Me.Panel29.Controls.Add(Me.lblLoop29)
        Me.Panel29.Controls.Add(Me.lblRestart29)
        Me.Panel29.Controls.Add(Me.lblTime29)
        Me.Panel29.Controls.Add(Me.btnPlay29)
        resources.ApplyResources(Me.Panel29, "Panel29")
        Me.Panel29.Name = "Panel29"
        '
        'lblJump29
        '
        resources.ApplyResources(Me.lblJump29, "lblJump29")
        Me.lblJump29.ForeColor = System.Drawing.Color.White
        Me.lblJump29.Name = "lblJump29"
        '
        'lblHold29
        '
        resources.ApplyResources(Me.lblHold29, "lblHold29")
        Me.lblHold29.ForeColor = System.Drawing.Color.White
        Me.lblHold29.Name = "lblHold29"
        '
        'lblPause29
        '
        resources.ApplyResources(Me.lblPause29, "lblPause29")
        Me.lblPause29.ForeColor = System.Drawing.Color.White
        Me.lblPause29.Name = "lblPause29"
        '
        'lblLoop29
        '
        resources.ApplyResources(Me.lblLoop29, "lblLoop29")
        Me.lblLoop29.ForeColor = System.Drawing.Color.White
        Me.lblLoop29.Name = "lblLoop29"
        '
        'lblRestart29
        '
        resources.ApplyResources(Me.lblRestart29, "lblRestart29")
        Me.lblRestart29.ForeColor = System.Drawing.Color.White
        Me.lblRestart29.Name = "lblRestart29"
        '
        'lblTime29
        '
        Me.lblTime29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime29, "lblTime29")
        Me.lblTime29.Name = "lblTime29"
        '
        'btnPlay29
        '
        Me.btnPlay29.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay29, "btnPlay29")
        Me.btnPlay29.Name = "btnPlay29"
        Me.btnPlay29.Tag = "XC"
        Me.btnPlay29.UseVisualStyleBackColor = False
        '
        'Panel30
        '
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel30.Controls.Add(Me.lblJump30)
        Me.Panel30.Controls.Add(Me.lblHold30)
        Me.Panel30.Controls.Add(Me.lblPause30)
        Me.Panel30.Controls.Add(Me.lblLoop30)
        Me.Panel30.Controls.Add(Me.lblRestart30)
        Me.Panel30.Controls.Add(Me.lblTime30)
        Me.Panel30.Controls.Add(Me.btnPlay30)
        resources.ApplyResources(Me.Panel30, "Panel30")
        Me.Panel30.Name = "Panel30"
        '
        'lblJump30
        '
        resources.ApplyResources(Me.lblJump30, "lblJump30")
        Me.lblJump30.ForeColor = System.Drawing.Color.White
        Me.lblJump30.Name = "lblJump30"
        '
        'lblHold30
        '
        resources.ApplyResources(Me.lblHold30, "lblHold30")
        Me.lblHold30.ForeColor = System.Drawing.Color.White
        Me.lblHold30.Name = "lblHold30"
        '
        'lblPause30
        '
        resources.ApplyResources(Me.lblPause30, "lblPause30")
        Me.lblPause30.ForeColor = System.Drawing.Color.White
        Me.lblPause30.Name = "lblPause30"
        '
        'lblLoop30
        '
        resources.ApplyResources(Me.lblLoop30, "lblLoop30")
        Me.lblLoop30.ForeColor = System.Drawing.Color.White
        Me.lblLoop30.Name = "lblLoop30"
        '
        'lblRestart30
        '
        resources.ApplyResources(Me.lblRestart30, "lblRestart30")
        Me.lblRestart30.ForeColor = System.Drawing.Color.White
        Me.lblRestart30.Name = "lblRestart30"
        '
        'lblTime30
        '
        Me.lblTime30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime30, "lblTime30")
        Me.lblTime30.Name = "lblTime30"
        '
        'btnPlay30
        '
        Me.btnPlay30.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay30, "btnPlay30")
        Me.btnPlay30.Name = "btnPlay30"
        Me.btnPlay30.Tag = "XC"
        Me.btnPlay30.UseVisualStyleBackColor = False
        '
        'Panel31
        '
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel31.Controls.Add(Me.lblJump31)
        Me.Panel31.Controls.Add(Me.lblHold31)
        Me.Panel31.Controls.Add(Me.lblPause31)
        Me.Panel31.Controls.Add(Me.lblLoop31)
        Me.Panel31.Controls.Add(Me.lblRestart31)
        Me.Panel31.Controls.Add(Me.lblTime31)
        Me.Panel31.Controls.Add(Me.btnPlay31)
        resources.ApplyResources(Me.Panel31, "Panel31")
        Me.Panel31.Name = "Panel31"
        '
        'lblJump31
        '
        resources.ApplyResources(Me.lblJump31, "lblJump31")
        Me.lblJump31.ForeColor = System.Drawing.Color.White
        Me.lblJump31.Name = "lblJump31"
        '
        'lblHold31
        '
        resources.ApplyResources(Me.lblHold31, "lblHold31")
        Me.lblHold31.ForeColor = System.Drawing.Color.White
        Me.lblHold31.Name = "lblHold31"
        '
        'lblPause31
        '
        resources.ApplyResources(Me.lblPause31, "lblPause31")
        Me.lblPause31.ForeColor = System.Drawing.Color.White
        Me.lblPause31.Name = "lblPause31"
        '
        'lblLoop31
        '
        resources.ApplyResources(Me.lblLoop31, "lblLoop31")
        Me.lblLoop31.ForeColor = System.Drawing.Color.White
        Me.lblLoop31.Name = "lblLoop31"
        '
        'lblRestart31
        '
        resources.ApplyResources(Me.lblRestart31, "lblRestart31")
        Me.lblRestart31.ForeColor = System.Drawing.Color.White
        Me.lblRestart31.Name = "lblRestart31"
        '
        'lblTime31
        '
        Me.lblTime31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime31, "lblTime31")
        Me.lblTime31.Name = "lblTime31"
        '
        'btnPlay31
        '
        Me.btnPlay31.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay31, "btnPlay31")
        Me.btnPlay31.Name = "btnPlay31"
        Me.btnPlay31.Tag = "XC"
        Me.btnPlay31.UseVisualStyleBackColor = False
        '
        'Panel32
        '
        Me.Panel32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel32.Controls.Add(Me.lblJump32)
        Me.Panel32.Controls.Add(Me.lblHold32)
        Me.Panel32.Controls.Add(Me.lblPause32)
        Me.Panel32.Controls.Add(Me.lblLoop32)
        Me.Panel32.Controls.Add(Me.lblRestart32)
        Me.Panel32.Controls.Add(Me.lblTime32)
        Me.Panel32.Controls.Add(Me.btnPlay32)
        resources.ApplyResources(Me.Panel32, "Panel32")
        Me.Panel32.Name = "Panel32"
        '
        'lblJump32
        '
        resources.ApplyResources(Me.lblJump32, "lblJump32")
        Me.lblJump32.ForeColor = System.Drawing.Color.White
        Me.lblJump32.Name = "lblJump32"
        '
        'lblHold32
        '
        resources.ApplyResources(Me.lblHold32, "lblHold32")
        Me.lblHold32.ForeColor = System.Drawing.Color.White
        Me.lblHold32.Name = "lblHold32"
        '
        'lblPause32
        '
        resources.ApplyResources(Me.lblPause32, "lblPause32")
        Me.lblPause32.ForeColor = System.Drawing.Color.White
        Me.lblPause32.Name = "lblPause32"
        '
        'lblLoop32
        '
        resources.ApplyResources(Me.lblLoop32, "lblLoop32")
        Me.lblLoop32.ForeColor = System.Drawing.Color.White
        Me.lblLoop32.Name = "lblLoop32"
        '
        'lblRestart32
        '
        resources.ApplyResources(Me.lblRestart32, "lblRestart32")
        Me.lblRestart32.ForeColor = System.Drawing.Color.White
        Me.lblRestart32.Name = "lblRestart32"
        '
        'lblTime32
        '
        Me.lblTime32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime32, "lblTime32")
        Me.lblTime32.Name = "lblTime32"
        '
        'btnPlay32
        '
        Me.btnPlay32.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPlay32, "btnPlay32")
        Me.btnPlay32.Name = "btnPlay32"
        Me.btnPlay32.Tag = "XC"
        Me.btnPlay32.UseVisualStyleBackColor = False
        '
        'btnPresetPlus
        '
        Me.btnPresetPlus.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPresetPlus, "btnPresetPlus")
        Me.btnPresetPlus.Name = "btnPresetPlus"
        Me.btnPresetPlus.Tag = "XC"
        Me.btnPresetPlus.UseVisualStyleBackColor = False
        '
        'btnPresetMinus
        '
        Me.btnPresetMinus.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnPresetMinus, "btnPresetMinus")
        Me.btnPresetMinus.Name = "btnPresetMinus"
        Me.btnPresetMinus.Tag = "XC"
        Me.btnPresetMinus.UseVisualStyleBackColor = False
        '
        'btnStop1to8
        '
        Me.btnStop1to8.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnStop1to8, "btnStop1to8")
        Me.btnStop1to8.Name = "btnStop1to8"
        Me.btnStop1to8.Tag = "XC"
        Me.btnStop1to8.UseVisualStyleBackColor = False
        '
        'btnStop9to16
        '
        Me.btnStop9to16.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnStop9to16, "btnStop9to16")
        Me.btnStop9to16.Name = "btnStop9to16"
        Me.btnStop9to16.Tag = "XC"
        Me.btnStop9to16.UseVisualStyleBackColor = False
        '
        'btnStop17to24
        '
        Me.btnStop17to24.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnStop17to24, "btnStop17to24")
        Me.btnStop17to24.Name = "btnStop17to24"
        Me.btnStop17to24.Tag = "XC"
        Me.btnStop17to24.UseVisualStyleBackColor = False
        '
        'btnStop25to32
        '
        Me.btnStop25to32.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnStop25to32, "btnStop25to32")
        Me.btnStop25to32.Name = "btnStop25to32"
        Me.btnStop25to32.Tag = "XC"
        Me.btnStop25to32.UseVisualStyleBackColor = False
        '
        'btnStopAll
        '
        Me.btnStopAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.btnStopAll.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnStopAll, "btnStopAll")
        Me.btnStopAll.Name = "btnStopAll"
        Me.btnStopAll.Tag = "XC"
        Me.btnStopAll.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Tag = "XC"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'Touchscreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.btnPresetMinus)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStopAll)
        Me.Controls.Add(Me.btnStop25to32)
        Me.Controls.Add(Me.btnStop17to24)
        Me.Controls.Add(Me.btnStop9to16)
        Me.Controls.Add(Me.btnStop1to8)
        Me.Controls.Add(Me.btnPresetPlus)
        Me.Controls.Add(Me.Panel32)
        Me.Controls.Add(Me.Panel24)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel31)
        Me.Controls.Add(Me.Panel23)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel30)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel29)
        Me.Controls.Add(Me.Panel21)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel28)
        Me.Controls.Add(Me.Panel20)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel27)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel26)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel25)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Touchscreen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
