<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Images
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Images))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.imgKnobsVarispeed = New System.Windows.Forms.ImageList(Me.components)
        Me.imgKnobsPan = New System.Windows.Forms.ImageList(Me.components)
        Me.imgKnobsEQGain = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(490, 90)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'imgKnobsVarispeed
        '
        Me.imgKnobsVarispeed.ImageStream = CType(resources.GetObject("imgKnobsVarispeed.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgKnobsVarispeed.TransparentColor = System.Drawing.Color.Transparent
        Me.imgKnobsVarispeed.Images.SetKeyName(0, "Varispeed 1.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(1, "Varispeed 2.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(2, "Varispeed 3.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(3, "Varispeed 4.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(4, "Varispeed 5.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(5, "Varispeed 6.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(6, "Varispeed 7.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(7, "Varispeed 8.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(8, "Varispeed 9.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(9, "Varispeed 10.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(10, "Varispeed 11.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(11, "Varispeed 12.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(12, "Varispeed 13.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(13, "Varispeed 14.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(14, "Varispeed 15.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(15, "Varispeed 16.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(16, "Varispeed 17.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(17, "Varispeed 18.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(18, "Varispeed 19.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(19, "Varispeed 20.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(20, "Varispeed 21.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(21, "Varispeed 22.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(22, "Varispeed 23.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(23, "Varispeed 24.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(24, "Varispeed 25.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(25, "Varispeed 26.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(26, "Varispeed 27.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(27, "Varispeed 28.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(28, "Varispeed 29.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(29, "Varispeed 30.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(30, "Varispeed 31.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(31, "Varispeed 32.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(32, "Varispeed 33.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(33, "Varispeed 34.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(34, "Varispeed 35.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(35, "Varispeed 36.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(36, "Varispeed 37.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(37, "Varispeed 38.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(38, "Varispeed 39.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(39, "Varispeed 40.png")
        Me.imgKnobsVarispeed.Images.SetKeyName(40, "Varispeed 41.png")
        '
        'imgKnobsPan
        '
        Me.imgKnobsPan.ImageStream = CType(resources.GetObject("imgKnobsPan.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgKnobsPan.TransparentColor = System.Drawing.Color.Transparent
        Me.imgKnobsPan.Images.SetKeyName(0, "Pan 1.png")
        Me.imgKnobsPan.Images.SetKeyName(1, "Pan 2.png")
        Me.imgKnobsPan.Images.SetKeyName(2, "Pan 3.png")
        Me.imgKnobsPan.Images.SetKeyName(3, "Pan 4.png")
        Me.imgKnobsPan.Images.SetKeyName(4, "Pan 5.png")
        Me.imgKnobsPan.Images.SetKeyName(5, "Pan 6.png")
        Me.imgKnobsPan.Images.SetKeyName(6, "Pan 7.png")
        Me.imgKnobsPan.Images.SetKeyName(7, "Pan 8.png")
        Me.imgKnobsPan.Images.SetKeyName(8, "Pan 9.png")
        Me.imgKnobsPan.Images.SetKeyName(9, "Pan 10.png")
        Me.imgKnobsPan.Images.SetKeyName(10, "Pan 11.png")
        Me.imgKnobsPan.Images.SetKeyName(11, "Pan 12.png")
        Me.imgKnobsPan.Images.SetKeyName(12, "Pan 13.png")
        Me.imgKnobsPan.Images.SetKeyName(13, "Pan 14.png")
        Me.imgKnobsPan.Images.SetKeyName(14, "Pan 15.png")
        Me.imgKnobsPan.Images.SetKeyName(15, "Pan 16.png")
        Me.imgKnobsPan.Images.SetKeyName(16, "Pan 17.png")
        Me.imgKnobsPan.Images.SetKeyName(17, "Pan 18.png")
        Me.imgKnobsPan.Images.SetKeyName(18, "Pan 19.png")
        Me.imgKnobsPan.Images.SetKeyName(19, "Pan 20.png")
        Me.imgKnobsPan.Images.SetKeyName(20, "Pan 21.png")
        Me.imgKnobsPan.Images.SetKeyName(21, "Pan 22.png")
        Me.imgKnobsPan.Images.SetKeyName(22, "Pan 23.png")
        Me.imgKnobsPan.Images.SetKeyName(23, "Pan 24.png")
        Me.imgKnobsPan.Images.SetKeyName(24, "Pan 25.png")
        Me.imgKnobsPan.Images.SetKeyName(25, "Pan 26.png")
        Me.imgKnobsPan.Images.SetKeyName(26, "Pan 27.png")
        Me.imgKnobsPan.Images.SetKeyName(27, "Pan 28.png")
        Me.imgKnobsPan.Images.SetKeyName(28, "Pan 29.png")
        Me.imgKnobsPan.Images.SetKeyName(29, "Pan 30.png")
        Me.imgKnobsPan.Images.SetKeyName(30, "Pan 31.png")
        Me.imgKnobsPan.Images.SetKeyName(31, "Pan 32.png")
        Me.imgKnobsPan.Images.SetKeyName(32, "Pan 33.png")
        Me.imgKnobsPan.Images.SetKeyName(33, "Pan 34.png")
        Me.imgKnobsPan.Images.SetKeyName(34, "Pan 35.png")
        Me.imgKnobsPan.Images.SetKeyName(35, "Pan 36.png")
        Me.imgKnobsPan.Images.SetKeyName(36, "Pan 37.png")
        Me.imgKnobsPan.Images.SetKeyName(37, "Pan 38.png")
        Me.imgKnobsPan.Images.SetKeyName(38, "Pan 39.png")
        Me.imgKnobsPan.Images.SetKeyName(39, "Pan 40.png")
        Me.imgKnobsPan.Images.SetKeyName(40, "Pan 41.png")
        Me.imgKnobsPan.Images.SetKeyName(41, "Pan 42.png")
        Me.imgKnobsPan.Images.SetKeyName(42, "Pan 43.png")
        Me.imgKnobsPan.Images.SetKeyName(43, "Pan 44.png")
        Me.imgKnobsPan.Images.SetKeyName(44, "Pan 45.png")
        Me.imgKnobsPan.Images.SetKeyName(45, "Pan 46.png")
        Me.imgKnobsPan.Images.SetKeyName(46, "Pan 47.png")
        Me.imgKnobsPan.Images.SetKeyName(47, "Pan 48.png")
        Me.imgKnobsPan.Images.SetKeyName(48, "Pan 49.png")
        Me.imgKnobsPan.Images.SetKeyName(49, "Pan 50.png")
        Me.imgKnobsPan.Images.SetKeyName(50, "Pan 51.png")
        Me.imgKnobsPan.Images.SetKeyName(51, "Pan 52.png")
        Me.imgKnobsPan.Images.SetKeyName(52, "Pan 53.png")
        Me.imgKnobsPan.Images.SetKeyName(53, "Pan 54.png")
        Me.imgKnobsPan.Images.SetKeyName(54, "Pan 55.png")
        Me.imgKnobsPan.Images.SetKeyName(55, "Pan 56.png")
        Me.imgKnobsPan.Images.SetKeyName(56, "Pan 57.png")
        Me.imgKnobsPan.Images.SetKeyName(57, "Pan 58.png")
        Me.imgKnobsPan.Images.SetKeyName(58, "Pan 59.png")
        Me.imgKnobsPan.Images.SetKeyName(59, "Pan 60.png")
        Me.imgKnobsPan.Images.SetKeyName(60, "Pan 61.png")
        Me.imgKnobsPan.Images.SetKeyName(61, "Pan 62.png")
        Me.imgKnobsPan.Images.SetKeyName(62, "Pan 63.png")
        Me.imgKnobsPan.Images.SetKeyName(63, "Pan 64.png")
        Me.imgKnobsPan.Images.SetKeyName(64, "Pan 65.png")
        Me.imgKnobsPan.Images.SetKeyName(65, "Pan 66.png")
        Me.imgKnobsPan.Images.SetKeyName(66, "Pan 67.png")
        Me.imgKnobsPan.Images.SetKeyName(67, "Pan 68.png")
        Me.imgKnobsPan.Images.SetKeyName(68, "Pan 69.png")
        Me.imgKnobsPan.Images.SetKeyName(69, "Pan 70.png")
        Me.imgKnobsPan.Images.SetKeyName(70, "Pan 71.png")
        Me.imgKnobsPan.Images.SetKeyName(71, "Pan 72.png")
        Me.imgKnobsPan.Images.SetKeyName(72, "Pan 73.png")
        Me.imgKnobsPan.Images.SetKeyName(73, "Pan 74.png")
        Me.imgKnobsPan.Images.SetKeyName(74, "Pan 75.png")
        Me.imgKnobsPan.Images.SetKeyName(75, "Pan 76.png")
        Me.imgKnobsPan.Images.SetKeyName(76, "Pan 77.png")
        Me.imgKnobsPan.Images.SetKeyName(77, "Pan 78.png")
        Me.imgKnobsPan.Images.SetKeyName(78, "Pan 79.png")
        Me.imgKnobsPan.Images.SetKeyName(79, "Pan 80.png")
        Me.imgKnobsPan.Images.SetKeyName(80, "Pan 81.png")
        Me.imgKnobsPan.Images.SetKeyName(81, "Pan 82.png")
        Me.imgKnobsPan.Images.SetKeyName(82, "Pan 83.png")
        Me.imgKnobsPan.Images.SetKeyName(83, "Pan 84.png")
        Me.imgKnobsPan.Images.SetKeyName(84, "Pan 85.png")
        Me.imgKnobsPan.Images.SetKeyName(85, "Pan 86.png")
        Me.imgKnobsPan.Images.SetKeyName(86, "Pan 87.png")
        Me.imgKnobsPan.Images.SetKeyName(87, "Pan 88.png")
        Me.imgKnobsPan.Images.SetKeyName(88, "Pan 89.png")
        Me.imgKnobsPan.Images.SetKeyName(89, "Pan 90.png")
        Me.imgKnobsPan.Images.SetKeyName(90, "Pan 91.png")
        Me.imgKnobsPan.Images.SetKeyName(91, "Pan 92.png")
        Me.imgKnobsPan.Images.SetKeyName(92, "Pan 93.png")
        Me.imgKnobsPan.Images.SetKeyName(93, "Pan 94.png")
        Me.imgKnobsPan.Images.SetKeyName(94, "Pan 95.png")
        Me.imgKnobsPan.Images.SetKeyName(95, "Pan 96.png")
        Me.imgKnobsPan.Images.SetKeyName(96, "Pan 97.png")
        Me.imgKnobsPan.Images.SetKeyName(97, "Pan 98.png")
        Me.imgKnobsPan.Images.SetKeyName(98, "Pan 99.png")
        Me.imgKnobsPan.Images.SetKeyName(99, "Pan 100.png")
        Me.imgKnobsPan.Images.SetKeyName(100, "Pan 101.png")
        '
        'imgKnobsEQGain
        '
        Me.imgKnobsEQGain.ImageStream = CType(resources.GetObject("imgKnobsEQGain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgKnobsEQGain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgKnobsEQGain.Images.SetKeyName(0, "EQ Gain 1.png")
        Me.imgKnobsEQGain.Images.SetKeyName(1, "EQ Gain 2.png")
        Me.imgKnobsEQGain.Images.SetKeyName(2, "EQ Gain 3.png")
        Me.imgKnobsEQGain.Images.SetKeyName(3, "EQ Gain 4.png")
        Me.imgKnobsEQGain.Images.SetKeyName(4, "EQ Gain 5.png")
        Me.imgKnobsEQGain.Images.SetKeyName(5, "EQ Gain 6.png")
        Me.imgKnobsEQGain.Images.SetKeyName(6, "EQ Gain 7.png")
        Me.imgKnobsEQGain.Images.SetKeyName(7, "EQ Gain 8.png")
        Me.imgKnobsEQGain.Images.SetKeyName(8, "EQ Gain 9.png")
        Me.imgKnobsEQGain.Images.SetKeyName(9, "EQ Gain 10.png")
        Me.imgKnobsEQGain.Images.SetKeyName(10, "EQ Gain 11.png")
        Me.imgKnobsEQGain.Images.SetKeyName(11, "EQ Gain 12.png")
        Me.imgKnobsEQGain.Images.SetKeyName(12, "EQ Gain 13.png")
        Me.imgKnobsEQGain.Images.SetKeyName(13, "EQ Gain 14.png")
        Me.imgKnobsEQGain.Images.SetKeyName(14, "EQ Gain 15.png")
        Me.imgKnobsEQGain.Images.SetKeyName(15, "EQ Gain 16.png")
        Me.imgKnobsEQGain.Images.SetKeyName(16, "EQ Gain 17.png")
        Me.imgKnobsEQGain.Images.SetKeyName(17, "EQ Gain 18.png")
        Me.imgKnobsEQGain.Images.SetKeyName(18, "EQ Gain 19.png")
        Me.imgKnobsEQGain.Images.SetKeyName(19, "EQ Gain 20.png")
        Me.imgKnobsEQGain.Images.SetKeyName(20, "EQ Gain 21.png")
        Me.imgKnobsEQGain.Images.SetKeyName(21, "EQ Gain 22.png")
        Me.imgKnobsEQGain.Images.SetKeyName(22, "EQ Gain 23.png")
        Me.imgKnobsEQGain.Images.SetKeyName(23, "EQ Gain 24.png")
        Me.imgKnobsEQGain.Images.SetKeyName(24, "EQ Gain 25.png")
        Me.imgKnobsEQGain.Images.SetKeyName(25, "EQ Gain 26.png")
        Me.imgKnobsEQGain.Images.SetKeyName(26, "EQ Gain 27.png")
        Me.imgKnobsEQGain.Images.SetKeyName(27, "EQ Gain 28.png")
        Me.imgKnobsEQGain.Images.SetKeyName(28, "EQ Gain 29.png")
        Me.imgKnobsEQGain.Images.SetKeyName(29, "EQ Gain 30.png")
        Me.imgKnobsEQGain.Images.SetKeyName(30, "EQ Gain 31.png")
        '
        'Images
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(513, 175)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Images"
        Me.Text = "Images"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents imgKnobsVarispeed As ImageList
    Friend WithEvents imgKnobsPan As ImageList
    Friend WithEvents imgKnobsEQGain As ImageList
End Class
