Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Dim GridBaseStyle32 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle33 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle34 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle35 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridCellInfo1 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo2 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo3 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo4 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo5 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo6 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo7 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo8 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo9 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo10 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo11 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo12 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo13 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo14 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo15 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo16 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo17 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo18 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo19 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo20 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo21 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo22 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo23 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo24 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo25 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo26 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo27 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo28 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo29 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo30 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo31 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo32 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo33 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo34 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo35 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridBaseStyle36 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle37 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle38 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle39 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        '
        'chkMidiInEnabled
        '
        resources.ApplyResources(Me.chkMidiInEnabled, "chkMidiInEnabled")
        Me.chkMidiInEnabled.Name = "chkMidiInEnabled"
        Me.PreferencesToolTip.SetToolTip(Me.chkMidiInEnabled, resources.GetString("chkMidiInEnabled.ToolTip"))
        Me.chkMidiInEnabled.UseVisualStyleBackColor = True
        '
        'lblMidiInDevice
        '
        resources.ApplyResources(Me.lblMidiInDevice, "lblMidiInDevice")
        Me.lblMidiInDevice.Name = "lblMidiInDevice"
        Me.PreferencesToolTip.SetToolTip(Me.lblMidiInDevice, resources.GetString("lblMidiInDevice.ToolTip"))
        '
        'lblMidiOutDevice
        '
        resources.ApplyResources(Me.lblMidiOutDevice, "lblMidiOutDevice")
        Me.lblMidiOutDevice.Name = "lblMidiOutDevice"
        Me.PreferencesToolTip.SetToolTip(Me.lblMidiOutDevice, resources.GetString("lblMidiOutDevice.ToolTip"))
        '
        'tabGPIO
        '
        Me.tabGPIO.BackColor = System.Drawing.SystemColors.Control
        Me.tabGPIO.Controls.Add(Me.btnGPIOReset)
        Me.tabGPIO.Controls.Add(Me.btnGPIOPaste)
        Me.tabGPIO.Controls.Add(Me.btnGPIOCopy)
        Me.tabGPIO.Controls.Add(Me.tabPIODevices)
        Me.tabGPIO.Controls.Add(Me.grpPIOConfig)
        resources.ApplyResources(Me.tabGPIO, "tabGPIO")
        Me.tabGPIO.Name = "tabGPIO"
        '
        'btnGPIOReset
        '
        resources.ApplyResources(Me.btnGPIOReset, "btnGPIOReset")
        Me.btnGPIOReset.Name = "btnGPIOReset"
        Me.btnGPIOReset.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnGPIOReset, resources.GetString("btnGPIOReset.ToolTip"))
        Me.btnGPIOReset.UseVisualStyleBackColor = True
        '
        'btnGPIOPaste
        '
        resources.ApplyResources(Me.btnGPIOPaste, "btnGPIOPaste")
        Me.btnGPIOPaste.Name = "btnGPIOPaste"
        Me.btnGPIOPaste.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnGPIOPaste, resources.GetString("btnGPIOPaste.ToolTip"))
        Me.btnGPIOPaste.UseVisualStyleBackColor = True
        '
        'btnGPIOCopy
        '
        resources.ApplyResources(Me.btnGPIOCopy, "btnGPIOCopy")
        Me.btnGPIOCopy.Name = "btnGPIOCopy"
        Me.btnGPIOCopy.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnGPIOCopy, resources.GetString("btnGPIOCopy.ToolTip"))
        Me.btnGPIOCopy.UseVisualStyleBackColor = True
        '
        'tabPIODevices
        '
        Me.tabPIODevices.Controls.Add(Me.PIODevice1)
        Me.tabPIODevices.Controls.Add(Me.PIODevice2)
        Me.tabPIODevices.Controls.Add(Me.PIODevice3)
        resources.ApplyResources(Me.tabPIODevices, "tabPIODevices")
        Me.tabPIODevices.Name = "tabPIODevices"
        Me.tabPIODevices.SelectedIndex = 0
        '
        'PIODevice1
        '
        Me.PIODevice1.BackColor = System.Drawing.SystemColors.Control
        Me.PIODevice1.Controls.Add(Me.cmbPIOPolling)
        Me.PIODevice1.Controls.Add(Me.lblPIOPolling)
        Me.PIODevice1.Controls.Add(Me.SfPIOGrid1)
        Me.PIODevice1.Controls.Add(Me.cmbPIOSystem)
        Me.PIODevice1.Controls.Add(Me.lblPIOSystem)
        Me.PIODevice1.Controls.Add(Me.lblPIODeviceSerial1)
        Me.PIODevice1.Controls.Add(Me.txtPIODeviceSerial1)
        Me.PIODevice1.Controls.Add(Me.chkPIODeviceActive1)
        resources.ApplyResources(Me.PIODevice1, "PIODevice1")
        Me.PIODevice1.Name = "PIODevice1"
        '
        'cmbPIOPolling
        '
        Me.cmbPIOPolling.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbPIOPolling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPIOPolling.ForeColor = System.Drawing.Color.Black
        Me.cmbPIOPolling.FormattingEnabled = True
        Me.cmbPIOPolling.Items.AddRange(New Object() {resources.GetString("cmbPIOPolling.Items"), resources.GetString("cmbPIOPolling.Items1"), resources.GetString("cmbPIOPolling.Items2"), resources.GetString("cmbPIOPolling.Items3"), resources.GetString("cmbPIOPolling.Items4"), resources.GetString("cmbPIOPolling.Items5"), resources.GetString("cmbPIOPolling.Items6"), resources.GetString("cmbPIOPolling.Items7"), resources.GetString("cmbPIOPolling.Items8")})
        resources.ApplyResources(Me.cmbPIOPolling, "cmbPIOPolling")
        Me.cmbPIOPolling.Name = "cmbPIOPolling"
        Me.PreferencesToolTip.SetToolTip(Me.cmbPIOPolling, resources.GetString("cmbPIOPolling.ToolTip"))
        '
        'lblPIOPolling
        '
        resources.ApplyResources(Me.lblPIOPolling, "lblPIOPolling")
        Me.lblPIOPolling.Name = "lblPIOPolling"
        Me.PreferencesToolTip.SetToolTip(Me.lblPIOPolling, resources.GetString("lblPIOPolling.ToolTip"))
        '
        'SfPIOGrid1
        '
        Me.SfPIOGrid1.AllowSelection = CType(0, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.SfPIOGrid1.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle32.Name = "Header"
        GridBaseStyle32.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle32.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        GridBaseStyle32.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle32.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        GridBaseStyle32.StyleInfo.CellType = "Header"
        GridBaseStyle32.StyleInfo.Font.Bold = False
        GridBaseStyle32.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle32.StyleInfo.Text = ""
        GridBaseStyle32.StyleInfo.Themed = False
        GridBaseStyle32.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridBaseStyle33.Name = "Standard"
        GridBaseStyle33.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle33.StyleInfo.Font.Size = 9.0!
        GridBaseStyle33.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle33.StyleInfo.Themed = False
        GridBaseStyle34.Name = "Column Header"
        GridBaseStyle34.StyleInfo.BaseStyle = "Header"
        GridBaseStyle34.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle34.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle34.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridBaseStyle34.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle34.StyleInfo.Themed = False
        GridBaseStyle35.Name = "Row Header"
        GridBaseStyle35.StyleInfo.BaseStyle = "Header"
        GridBaseStyle35.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle35.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle35.StyleInfo.CellAppearance = CType(0, Syncfusion.Windows.Forms.Grid.GridCellAppearance)
        GridBaseStyle35.StyleInfo.Font.Bold = False
        GridBaseStyle35.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle35.StyleInfo.Font.Size = 9.0!
        GridBaseStyle35.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridBaseStyle35.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle35.StyleInfo.ShowButtons = CType(1, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridBaseStyle35.StyleInfo.Themed = False
        GridBaseStyle35.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        Me.SfPIOGrid1.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle32, GridBaseStyle33, GridBaseStyle34, GridBaseStyle35})
        Me.SfPIOGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfPIOGrid1.ColCount = 7
        Me.SfPIOGrid1.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 30), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 50), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 230), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(7, 60)})
        Me.SfPIOGrid1.ControllerOptions = CType(1, Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.SfPIOGrid1.DefaultGridBorderStyle = CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle)
        Me.SfPIOGrid1.DefaultRowHeight = 22
        resources.ApplyResources(Me.SfPIOGrid1, "SfPIOGrid1")
        Me.SfPIOGrid1.ForeColor = System.Drawing.SystemColors.ControlText
        GridCellInfo1.Col = -1
        GridCellInfo1.Row = -1
        GridCellInfo1.StyleInfo.Font.Bold = False
        GridCellInfo1.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo1.StyleInfo.Font.Italic = False
        GridCellInfo1.StyleInfo.Font.Size = 9.0!
        GridCellInfo1.StyleInfo.Font.Strikeout = False
        GridCellInfo1.StyleInfo.Font.Underline = False
        GridCellInfo1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo2.Col = -1
        GridCellInfo2.Row = -1
        GridCellInfo2.StyleInfo.Font.Bold = False
        GridCellInfo2.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo2.StyleInfo.Font.Italic = False
        GridCellInfo2.StyleInfo.Font.Size = 9.0!
        GridCellInfo2.StyleInfo.Font.Strikeout = False
        GridCellInfo2.StyleInfo.Font.Underline = False
        GridCellInfo2.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo3.Col = -1
        GridCellInfo3.Row = -1
        GridCellInfo3.StyleInfo.Font.Bold = False
        GridCellInfo3.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo3.StyleInfo.Font.Italic = False
        GridCellInfo3.StyleInfo.Font.Size = 9.0!
        GridCellInfo3.StyleInfo.Font.Strikeout = False
        GridCellInfo3.StyleInfo.Font.Underline = False
        GridCellInfo3.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo4.Col = -1
        GridCellInfo4.Row = -1
        GridCellInfo4.StyleInfo.Font.Bold = False
        GridCellInfo4.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo4.StyleInfo.Font.Italic = False
        GridCellInfo4.StyleInfo.Font.Size = 9.0!
        GridCellInfo4.StyleInfo.Font.Strikeout = False
        GridCellInfo4.StyleInfo.Font.Underline = False
        GridCellInfo4.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo5.Col = -1
        GridCellInfo5.Row = -1
        GridCellInfo5.StyleInfo.Font.Bold = False
        GridCellInfo5.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo5.StyleInfo.Font.Italic = False
        GridCellInfo5.StyleInfo.Font.Size = 9.0!
        GridCellInfo5.StyleInfo.Font.Strikeout = False
        GridCellInfo5.StyleInfo.Font.Underline = False
        GridCellInfo5.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo6.Col = -1
        GridCellInfo6.Row = -1
        GridCellInfo6.StyleInfo.Font.Bold = False
        GridCellInfo6.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo6.StyleInfo.Font.Italic = False
        GridCellInfo6.StyleInfo.Font.Size = 9.0!
        GridCellInfo6.StyleInfo.Font.Strikeout = False
        GridCellInfo6.StyleInfo.Font.Underline = False
        GridCellInfo6.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo7.Col = -1
        GridCellInfo7.Row = -1
        GridCellInfo7.StyleInfo.Font.Bold = False
        GridCellInfo7.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo7.StyleInfo.Font.Italic = False
        GridCellInfo7.StyleInfo.Font.Size = 9.0!
        GridCellInfo7.StyleInfo.Font.Strikeout = False
        GridCellInfo7.StyleInfo.Font.Underline = False
        GridCellInfo7.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo8.Col = -1
        GridCellInfo8.Row = -1
        GridCellInfo8.StyleInfo.Font.Bold = False
        GridCellInfo8.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo8.StyleInfo.Font.Italic = False
        GridCellInfo8.StyleInfo.Font.Size = 9.0!
        GridCellInfo8.StyleInfo.Font.Strikeout = False
        GridCellInfo8.StyleInfo.Font.Underline = False
        GridCellInfo8.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo9.Col = -1
        GridCellInfo9.Row = -1
        GridCellInfo9.StyleInfo.Font.Bold = False
        GridCellInfo9.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo9.StyleInfo.Font.Italic = False
        GridCellInfo9.StyleInfo.Font.Size = 9.0!
        GridCellInfo9.StyleInfo.Font.Strikeout = False
        GridCellInfo9.StyleInfo.Font.Underline = False
        GridCellInfo9.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo10.Col = -1
        GridCellInfo10.Row = -1
        GridCellInfo10.StyleInfo.Font.Bold = False
        GridCellInfo10.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo10.StyleInfo.Font.Italic = False
        GridCellInfo10.StyleInfo.Font.Size = 9.0!
        GridCellInfo10.StyleInfo.Font.Strikeout = False
        GridCellInfo10.StyleInfo.Font.Underline = False
        GridCellInfo10.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo11.Col = -1
        GridCellInfo11.Row = -1
        GridCellInfo11.StyleInfo.Font.Bold = False
        GridCellInfo11.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo11.StyleInfo.Font.Italic = False
        GridCellInfo11.StyleInfo.Font.Size = 9.0!
        GridCellInfo11.StyleInfo.Font.Strikeout = False
        GridCellInfo11.StyleInfo.Font.Underline = False
        GridCellInfo11.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo12.Col = -1
        GridCellInfo12.Row = -1
        GridCellInfo12.StyleInfo.Font.Bold = False
        GridCellInfo12.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo12.StyleInfo.Font.Italic = False
        GridCellInfo12.StyleInfo.Font.Size = 9.0!
        GridCellInfo12.StyleInfo.Font.Strikeout = False
        GridCellInfo12.StyleInfo.Font.Underline = False
        GridCellInfo12.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo13.Col = -1
        GridCellInfo13.Row = -1
        GridCellInfo13.StyleInfo.Font.Bold = False
        GridCellInfo13.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo13.StyleInfo.Font.Italic = False
        GridCellInfo13.StyleInfo.Font.Size = 9.0!
        GridCellInfo13.StyleInfo.Font.Strikeout = False
        GridCellInfo13.StyleInfo.Font.Underline = False
        GridCellInfo13.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo14.Col = -1
        GridCellInfo14.Row = -1
        GridCellInfo14.StyleInfo.Font.Bold = False
        GridCellInfo14.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo14.StyleInfo.Font.Italic = False
        GridCellInfo14.StyleInfo.Font.Size = 9.0!
        GridCellInfo14.StyleInfo.Font.Strikeout = False
        GridCellInfo14.StyleInfo.Font.Underline = False
        GridCellInfo14.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo15.Col = -1
        GridCellInfo15.Row = -1
        GridCellInfo15.StyleInfo.Font.Bold = False
        GridCellInfo15.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo15.StyleInfo.Font.Italic = False
        GridCellInfo15.StyleInfo.Font.Size = 9.0!
        GridCellInfo15.StyleInfo.Font.Strikeout = False
        GridCellInfo15.StyleInfo.Font.Underline = False
        GridCellInfo15.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo16.Col = -1
        GridCellInfo16.Row = -1
        GridCellInfo16.StyleInfo.Font.Bold = False
        GridCellInfo16.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo16.StyleInfo.Font.Italic = False
        GridCellInfo16.StyleInfo.Font.Size = 9.0!
        GridCellInfo16.StyleInfo.Font.Strikeout = False
        GridCellInfo16.StyleInfo.Font.Underline = False
        GridCellInfo16.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo17.Col = -1
        GridCellInfo17.Row = -1
        GridCellInfo17.StyleInfo.Font.Bold = False
        GridCellInfo17.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo17.StyleInfo.Font.Italic = False
        GridCellInfo17.StyleInfo.Font.Size = 9.0!
        GridCellInfo17.StyleInfo.Font.Strikeout = False
        GridCellInfo17.StyleInfo.Font.Underline = False
        GridCellInfo17.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo18.Col = -1
        GridCellInfo18.Row = -1
        GridCellInfo18.StyleInfo.Font.Bold = False
        GridCellInfo18.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo18.StyleInfo.Font.Italic = False
        GridCellInfo18.StyleInfo.Font.Size = 9.0!
        GridCellInfo18.StyleInfo.Font.Strikeout = False
        GridCellInfo18.StyleInfo.Font.Underline = False
        GridCellInfo18.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo19.Col = -1
        GridCellInfo19.Row = -1
        GridCellInfo19.StyleInfo.Font.Bold = False
        GridCellInfo19.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo19.StyleInfo.Font.Italic = False
        GridCellInfo19.StyleInfo.Font.Size = 9.0!
        GridCellInfo19.StyleInfo.Font.Strikeout = False
        GridCellInfo19.StyleInfo.Font.Underline = False
        GridCellInfo19.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo20.Col = -1
        GridCellInfo20.Row = -1
        GridCellInfo20.StyleInfo.Font.Bold = False
        GridCellInfo20.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo20.StyleInfo.Font.Italic = False
        GridCellInfo20.StyleInfo.Font.Size = 9.0!
        GridCellInfo20.StyleInfo.Font.Strikeout = False
        GridCellInfo20.StyleInfo.Font.Underline = False
        GridCellInfo20.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo20.StyleInfo.Text = ""
        GridCellInfo21.Col = 1
        GridCellInfo21.Row = -1
        GridCellInfo21.StyleInfo.CellType = "Static"
        GridCellInfo21.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo21.StyleInfo.Font.Size = 9.0!
        GridCellInfo21.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo21.StyleInfo.Text = ""
        GridCellInfo22.Col = 2
        GridCellInfo22.Row = -1
        GridCellInfo22.StyleInfo.CellType = "ComboBox"
        GridCellInfo22.StyleInfo.DropDownStyle = CType(1, Syncfusion.Windows.Forms.Grid.GridDropDownStyle)
        GridCellInfo22.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo22.StyleInfo.Font.Size = 9.0!
        GridCellInfo22.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo22.StyleInfo.ShowButtons = CType(0, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridCellInfo23.Col = 3
        GridCellInfo23.Row = -1
        GridCellInfo23.StyleInfo.CellType = "ComboBox"
        GridCellInfo23.StyleInfo.DropDownStyle = CType(1, Syncfusion.Windows.Forms.Grid.GridDropDownStyle)
        GridCellInfo23.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo23.StyleInfo.Font.Size = 9.0!
        GridCellInfo23.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo23.StyleInfo.ShowButtons = CType(0, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridCellInfo24.Col = 4
        GridCellInfo24.Row = -1
        GridCellInfo24.StyleInfo.CellType = "CheckBox"
        GridCellInfo24.StyleInfo.CellValueType = GetType(Boolean)
        GridCellInfo24.StyleInfo.CheckBoxOptions.CheckedValue = "True"
        GridCellInfo24.StyleInfo.CheckBoxOptions.FlatLook = True
        GridCellInfo24.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
        GridCellInfo24.StyleInfo.Font.Bold = False
        GridCellInfo24.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo24.StyleInfo.Font.Size = 9.0!
        GridCellInfo24.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo24.StyleInfo.Text = "False"
        GridCellInfo24.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridCellInfo25.Col = 5
        GridCellInfo25.Row = -1
        GridCellInfo25.StyleInfo.CellType = "ComboBox"
        GridCellInfo25.StyleInfo.DropDownStyle = CType(1, Syncfusion.Windows.Forms.Grid.GridDropDownStyle)
        GridCellInfo25.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo25.StyleInfo.Font.Size = 9.0!
        GridCellInfo25.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo25.StyleInfo.ReadOnly = False
        GridCellInfo25.StyleInfo.ShowButtons = CType(0, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridCellInfo25.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridCellInfo26.Col = 6
        GridCellInfo26.Row = -1
        GridCellInfo26.StyleInfo.CellType = "ComboBox"
        GridCellInfo26.StyleInfo.DropDownStyle = CType(1, Syncfusion.Windows.Forms.Grid.GridDropDownStyle)
        GridCellInfo26.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo26.StyleInfo.Font.Size = 9.0!
        GridCellInfo26.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo26.StyleInfo.ReadOnly = False
        GridCellInfo26.StyleInfo.ShowButtons = CType(0, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridCellInfo26.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridCellInfo27.Col = 7
        GridCellInfo27.Row = -1
        GridCellInfo27.StyleInfo.CellType = "Static"
        GridCellInfo27.StyleInfo.DropDownStyle = CType(1, Syncfusion.Windows.Forms.Grid.GridDropDownStyle)
        GridCellInfo27.StyleInfo.Font.Facename = "Wingdings"
        GridCellInfo27.StyleInfo.Font.Size = 12.0!
        GridCellInfo27.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo27.StyleInfo.ReadOnly = False
        GridCellInfo27.StyleInfo.ShowButtons = CType(0, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridCellInfo27.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridCellInfo28.Col = 0
        GridCellInfo28.Row = 0
        GridCellInfo28.StyleInfo.Font.Bold = False
        GridCellInfo28.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridCellInfo28.StyleInfo.MergeCell = CType(0, Syncfusion.Windows.Forms.Grid.GridMergeCellDirection)
        GridCellInfo28.StyleInfo.Text = "Port"
        GridCellInfo29.Col = 1
        GridCellInfo29.Row = 0
        GridCellInfo29.StyleInfo.Text = "Line"
        GridCellInfo30.Col = 2
        GridCellInfo30.Row = 0
        GridCellInfo30.StyleInfo.Text = "Direction"
        GridCellInfo31.Col = 3
        GridCellInfo31.Row = 0
        GridCellInfo31.StyleInfo.Text = "Function"
        GridCellInfo32.Col = 4
        GridCellInfo32.Row = 0
        GridCellInfo32.StyleInfo.Font.Bold = False
        GridCellInfo32.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo32.StyleInfo.Text = "Invert"
        GridCellInfo33.Col = 5
        GridCellInfo33.Row = 0
        GridCellInfo33.StyleInfo.Font.Bold = False
        GridCellInfo33.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo33.StyleInfo.Font.Size = 9.0!
        GridCellInfo33.StyleInfo.Text = "Interval"
        GridCellInfo34.Col = 6
        GridCellInfo34.Row = 0
        GridCellInfo34.StyleInfo.Font.Bold = False
        GridCellInfo34.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo34.StyleInfo.Font.Size = 9.0!
        GridCellInfo34.StyleInfo.Text = "Duration"
        GridCellInfo35.Col = 7
        GridCellInfo35.Row = 0
        GridCellInfo35.StyleInfo.Font.Bold = False
        GridCellInfo35.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo35.StyleInfo.Font.Size = 9.0!
        GridCellInfo35.StyleInfo.Text = "Status"
        Me.SfPIOGrid1.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4, GridCellInfo5, GridCellInfo6, GridCellInfo7, GridCellInfo8, GridCellInfo9, GridCellInfo10, GridCellInfo11, GridCellInfo12, GridCellInfo13, GridCellInfo14, GridCellInfo15, GridCellInfo16, GridCellInfo17, GridCellInfo18, GridCellInfo19, GridCellInfo20, GridCellInfo21, GridCellInfo22, GridCellInfo23, GridCellInfo24, GridCellInfo25, GridCellInfo26, GridCellInfo27, GridCellInfo28, GridCellInfo29, GridCellInfo30, GridCellInfo31, GridCellInfo32, GridCellInfo33, GridCellInfo34, GridCellInfo35})
        Me.SfPIOGrid1.HScrollBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
        Me.SfPIOGrid1.MouseWheelScrollLines = 1
        Me.SfPIOGrid1.Name = "SfPIOGrid1"
        Me.SfPIOGrid1.NumberedColHeaders = False
        Me.SfPIOGrid1.NumberedRowHeaders = False
        Me.SfPIOGrid1.Properties.Buttons3D = False
        Me.SfPIOGrid1.Properties.FixedLinesColor = System.Drawing.Color.Black
        Me.SfPIOGrid1.Properties.GridLineColor = System.Drawing.Color.DarkGray
        Me.SfPIOGrid1.ResizeColsBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.SfPIOGrid1.ResizeRowsBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.SfPIOGrid1.RowCount = 24
        Me.SfPIOGrid1.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
        Me.SfPIOGrid1.SerializeCellsBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior)
        Me.SfPIOGrid1.ShowCurrentCellBorderBehavior = CType(1, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.SfPIOGrid1.SmartSizeBox = False
        Me.SfPIOGrid1.ThemeName = "SystemTheme"
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfPIOGrid1.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfPIOGrid1.UseRightToLeftCompatibleTextBox = True
        Me.SfPIOGrid1.VerticalThumbTrack = True
        Me.SfPIOGrid1.VScrollBehavior = CType(1, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
        '
        'cmbPIOSystem
        '
        Me.cmbPIOSystem.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbPIOSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPIOSystem.ForeColor = System.Drawing.Color.Black
        Me.cmbPIOSystem.FormattingEnabled = True
        Me.cmbPIOSystem.Items.AddRange(New Object() {resources.GetString("cmbPIOSystem.Items"), resources.GetString("cmbPIOSystem.Items1")})
        resources.ApplyResources(Me.cmbPIOSystem, "cmbPIOSystem")
        Me.cmbPIOSystem.Name = "cmbPIOSystem"
        Me.PreferencesToolTip.SetToolTip(Me.cmbPIOSystem, resources.GetString("cmbPIOSystem.ToolTip"))
        '
        'lblPIOSystem
        '
        resources.ApplyResources(Me.lblPIOSystem, "lblPIOSystem")
        Me.lblPIOSystem.Name = "lblPIOSystem"
        Me.PreferencesToolTip.SetToolTip(Me.lblPIOSystem, resources.GetString("lblPIOSystem.ToolTip"))
        '
        'lblPIODeviceSerial1
        '
        resources.ApplyResources(Me.lblPIODeviceSerial1, "lblPIODeviceSerial1")
        Me.lblPIODeviceSerial1.Name = "lblPIODeviceSerial1"
        Me.PreferencesToolTip.SetToolTip(Me.lblPIODeviceSerial1, resources.GetString("lblPIODeviceSerial1.ToolTip"))
        '
        'txtPIODeviceSerial1
        '
        Me.txtPIODeviceSerial1.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.txtPIODeviceSerial1, "txtPIODeviceSerial1")
        Me.txtPIODeviceSerial1.Name = "txtPIODeviceSerial1"
        Me.PreferencesToolTip.SetToolTip(Me.txtPIODeviceSerial1, resources.GetString("txtPIODeviceSerial1.ToolTip"))
        '
        'chkPIODeviceActive1
        '
        resources.ApplyResources(Me.chkPIODeviceActive1, "chkPIODeviceActive1")
        Me.chkPIODeviceActive1.Name = "chkPIODeviceActive1"
        Me.PreferencesToolTip.SetToolTip(Me.chkPIODeviceActive1, resources.GetString("chkPIODeviceActive1.ToolTip"))
        Me.chkPIODeviceActive1.UseVisualStyleBackColor = True
        '
        'PIODevice2
        '
        Me.PIODevice2.BackColor = System.Drawing.SystemColors.Control
        Me.PIODevice2.Controls.Add(Me.lblPIODeviceSerial2)
        Me.PIODevice2.Controls.Add(Me.SfPIOGrid2)
        Me.PIODevice2.Controls.Add(Me.txtPIODeviceSerial2)
        Me.PIODevice2.Controls.Add(Me.chkPIODeviceActive2)
        resources.ApplyResources(Me.PIODevice2, "PIODevice2")
        Me.PIODevice2.Name = "PIODevice2"
        '
        'lblPIODeviceSerial2
        '
        resources.ApplyResources(Me.lblPIODeviceSerial2, "lblPIODeviceSerial2")
        Me.lblPIODeviceSerial2.Name = "lblPIODeviceSerial2"
        '
        'SfPIOGrid2
        '
        Me.SfPIOGrid2.AllowSelection = CType(0, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.SfPIOGrid2.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle36.Name = "Header"
        GridBaseStyle36.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle36.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        GridBaseStyle36.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle36.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        GridBaseStyle36.StyleInfo.CellType = "Header"
        GridBaseStyle36.StyleInfo.Font.Bold = False
        GridBaseStyle36.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle36.StyleInfo.Text = ""
        GridBaseStyle36.StyleInfo.Themed = False
        GridBaseStyle36.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        GridBaseStyle37.Name = "Standard"
        GridBaseStyle37.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle37.StyleInfo.Font.Size = 9.0!
        GridBaseStyle37.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle37.StyleInfo.Themed = False
        GridBaseStyle38.Name = "Column Header"
        GridBaseStyle38.StyleInfo.BaseStyle = "Header"
        GridBaseStyle38.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle38.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle38.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridBaseStyle38.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle38.StyleInfo.Themed = False
        GridBaseStyle39.Name = "Row Header"
        GridBaseStyle39.StyleInfo.BaseStyle = "Header"
        GridBaseStyle39.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle39.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle39.StyleInfo.CellAppearance = CType(0, Syncfusion.Windows.Forms.Grid.GridCellAppearance)
        GridBaseStyle39.StyleInfo.Font.Bold = False
        GridBaseStyle39.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle39.StyleInfo.Font.Size = 9.0!
        GridBaseStyle39.StyleInfo.HorizontalAlignment = CType(2, Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment)
        GridBaseStyle39.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle39.StyleInfo.ShowButtons = CType(1, Syncfusion.Windows.Forms.Grid.GridShowButtons)
        GridBaseStyle39.StyleInfo.Themed = False
        GridBaseStyle39.StyleInfo.VerticalAlignment = CType(1, Syncfusion.Windows.Forms.Grid.GridVerticalAlignment)
        Me.SfPIOGrid2.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle36, GridBaseStyle37, GridBaseStyle38, GridBaseStyle39})
        Me.SfPIOGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfPIOGrid2.ColCount = 7
        Me.SfPIOGrid2.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 30), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 50), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 230), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 60), New Syncfusion.Windows.Forms.Grid.GridColWidth(7, 60)})
        Me.SfPIOGrid2.ControllerOptions = CType(1, Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.SfPIOGrid2.DefaultGridBorderStyle = CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle)
        Me.SfPIOGrid2.DefaultRowHeight = 22
        resources.ApplyResources(Me.SfPIOGrid2, "SfPIOGrid2")
        Me.SfPIOGrid2.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub

End Class
