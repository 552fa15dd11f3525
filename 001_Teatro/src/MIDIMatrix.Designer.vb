<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MIDIMatrix
	Inherits System.Windows.Forms.Form

	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MIDIMatrix))
		Dim Header As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle3 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridCellInfo1 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo2 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo3 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo4 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo5 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo6 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo7 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo8 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo9 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo10 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo11 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo12 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo13 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo14 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo15 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo16 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo17 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo18 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo19 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo20 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo21 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo22 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo23 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo24 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo25 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo26 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo27 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo28 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo29 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo30 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo31 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo32 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo33 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo34 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo35 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo36 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo37 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo38 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo39 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo40 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo41 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim Header1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle4 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle5 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridBaseStyle6 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
		Dim GridCellInfo42 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo43 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo44 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo45 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo46 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo47 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo48 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo49 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo50 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo51 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo52 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo53 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo54 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo55 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo56 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo57 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo58 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo59 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo60 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo61 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo62 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo63 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo64 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo65 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo66 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo67 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo68 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo69 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo70 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo71 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo72 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo73 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo74 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo75 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo76 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo77 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo78 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo79 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo80 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo81 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo82 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo83 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo84 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo85 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo86 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo87 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo88 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo89 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo90 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo91 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo92 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo93 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo94 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo95 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo96 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo97 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo98 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo99 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo100 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo101 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo102 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo103 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo104 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo105 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo106 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo107 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo108 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo109 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo110 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo111 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Dim GridCellInfo112 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
		Me.hscMidiMatrixChannelNumber = New System.Windows.Forms.HScrollBar
		Me.SfGridMidiOutMatrix = New Syncfusion.Windows.Forms.Grid.GridControl
		Me.MidiOutMatrixValue = New System.Windows.Forms.Label
		Me.SfGridMidiInMatrix = New Syncfusion.Windows.Forms.Grid.GridControl
		Me.MidiInMatrixValue = New System.Windows.Forms.Label
		Me.lblMidiOut = New System.Windows.Forms.Label
		Me.lblMidiIn = New System.Windows.Forms.Label
		Me.btnClose = New System.Windows.Forms.Button
		Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox
		Me.btnClearAllMidiInMatrix = New System.Windows.Forms.Button
		Me.btnClearAllMidiOutMatrix = New System.Windows.Forms.Button
		Me.lblChannel = New System.Windows.Forms.Label
		CType(Me.SfGridMidiOutMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SfGridMidiInMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'hscMidiMatrixChannelNumber
		'
		resources.ApplyResources(Me.hscMidiMatrixChannelNumber, "hscMidiMatrixChannelNumber")
		Me.hscMidiMatrixChannelNumber.LargeChange = 1
		Me.hscMidiMatrixChannelNumber.Maximum = 64
		Me.hscMidiMatrixChannelNumber.Minimum = 1
		Me.hscMidiMatrixChannelNumber.Name = "hscMidiMatrixChannelNumber"
		Me.hscMidiMatrixChannelNumber.Value = 1
		'
		'SfGridMidiOutMatrix
		'
		Me.SfGridMidiOutMatrix.AllowScrollCurrentCellInView = Syncfusion.Windows.Forms.Grid.GridScrollCurrentCellReason.None
		Me.SfGridMidiOutMatrix.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
		Me.SfGridMidiOutMatrix.BackColor = System.Drawing.Color.GhostWhite
		Header.Name = "Header"
		Header.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		Header.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
		Header.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		Header.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
		Header.StyleInfo.CellType = "Header"
		Header.StyleInfo.Font.Bold = False
		Header.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		Header.StyleInfo.Themed = False
		Header.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridBaseStyle1.Name = "Standard"
		GridBaseStyle1.StyleInfo.Font.Facename = "Segoe UI"
		GridBaseStyle1.StyleInfo.Font.Size = 9
		GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
		GridBaseStyle1.StyleInfo.Themed = False
		GridBaseStyle2.Name = "Column Header"
		GridBaseStyle2.StyleInfo.BaseStyle = "Header"
		GridBaseStyle2.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle2.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridBaseStyle2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		GridBaseStyle2.StyleInfo.Themed = False
		GridBaseStyle3.Name = "Row Header"
		GridBaseStyle3.StyleInfo.BaseStyle = "Header"
		GridBaseStyle3.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle3.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle3.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
		GridBaseStyle3.StyleInfo.Font.Bold = False
		GridBaseStyle3.StyleInfo.Font.Facename = "Segoe UI"
		GridBaseStyle3.StyleInfo.Font.Size = 9
		GridBaseStyle3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridBaseStyle3.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		GridBaseStyle3.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
		GridBaseStyle3.StyleInfo.Themed = False
		GridBaseStyle3.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		Me.SfGridMidiOutMatrix.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {Header, GridBaseStyle1, GridBaseStyle2, GridBaseStyle3})
		Me.SfGridMidiOutMatrix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.SfGridMidiOutMatrix.ColCount = 12
		Me.SfGridMidiOutMatrix.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(7, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(8, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(9, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(10, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(11, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(12, 25)})
		Me.SfGridMidiOutMatrix.ControllerOptions = Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells
		Me.SfGridMidiOutMatrix.DefaultGridBorderStyle = Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid
		Me.SfGridMidiOutMatrix.DefaultRowHeight = 22
		resources.ApplyResources(Me.SfGridMidiOutMatrix, "SfGridMidiOutMatrix")
		Me.SfGridMidiOutMatrix.ForeColor = System.Drawing.SystemColors.ControlText
		GridCellInfo1.Col = -1
		GridCellInfo1.Row = -1
		GridCellInfo1.StyleInfo.Font.Bold = False
		GridCellInfo1.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo1.StyleInfo.Font.Italic = False
		GridCellInfo1.StyleInfo.Font.Size = 9
		GridCellInfo1.StyleInfo.Font.Strikeout = False
		GridCellInfo1.StyleInfo.Font.Underline = False
		GridCellInfo1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo1.StyleInfo.Text = ""
		GridCellInfo2.Col = 1
		GridCellInfo2.Row = -1
		GridCellInfo2.StyleInfo.CellType = "CheckBox"
		GridCellInfo2.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo2.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo2.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo2.StyleInfo.Font.Bold = False
		GridCellInfo2.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo2.StyleInfo.Font.Size = 9
		GridCellInfo2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo2.StyleInfo.Text = "False"
		GridCellInfo2.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo3.Col = 2
		GridCellInfo3.Row = -1
		GridCellInfo3.StyleInfo.CellType = "CheckBox"
		GridCellInfo3.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo3.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo3.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo3.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo4.Col = 3
		GridCellInfo4.Row = -1
		GridCellInfo4.StyleInfo.CellType = "CheckBox"
		GridCellInfo4.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo4.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo4.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo4.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo5.Col = 4
		GridCellInfo5.Row = -1
		GridCellInfo5.StyleInfo.CellType = "CheckBox"
		GridCellInfo5.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo5.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo5.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo5.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo5.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo6.Col = 5
		GridCellInfo6.Row = -1
		GridCellInfo6.StyleInfo.CellType = "CheckBox"
		GridCellInfo6.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo6.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo6.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo6.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo6.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo7.Col = 6
		GridCellInfo7.Row = -1
		GridCellInfo7.StyleInfo.CellType = "CheckBox"
		GridCellInfo7.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo7.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo7.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo7.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo7.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo8.Col = 7
		GridCellInfo8.Row = -1
		GridCellInfo8.StyleInfo.CellType = "CheckBox"
		GridCellInfo8.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo8.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo8.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo8.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo8.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo9.Col = 8
		GridCellInfo9.Row = -1
		GridCellInfo9.StyleInfo.CellType = "CheckBox"
		GridCellInfo9.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo9.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo9.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo9.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo9.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo10.Col = 9
		GridCellInfo10.Row = -1
		GridCellInfo10.StyleInfo.CellType = "CheckBox"
		GridCellInfo10.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo10.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo10.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo10.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo10.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo11.Col = 10
		GridCellInfo11.Row = -1
		GridCellInfo11.StyleInfo.CellType = "CheckBox"
		GridCellInfo11.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo11.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo11.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo11.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo11.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo12.Col = 11
		GridCellInfo12.Row = -1
		GridCellInfo12.StyleInfo.CellType = "CheckBox"
		GridCellInfo12.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo12.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo12.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo12.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo12.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo13.Col = 12
		GridCellInfo13.Row = -1
		GridCellInfo13.StyleInfo.CellType = "CheckBox"
		GridCellInfo13.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo13.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo13.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo13.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo13.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo14.Col = 0
		GridCellInfo14.Row = 0
		GridCellInfo14.StyleInfo.Font.Bold = False
		GridCellInfo14.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo14.StyleInfo.Text = "#"
		GridCellInfo15.Col = 1
		GridCellInfo15.Row = 0
		GridCellInfo15.StyleInfo.Font.Bold = False
		GridCellInfo15.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo15.StyleInfo.Text = "C"
		GridCellInfo16.Col = 2
		GridCellInfo16.Row = 0
		GridCellInfo16.StyleInfo.Text = "C#"
		GridCellInfo17.Col = 3
		GridCellInfo17.Row = 0
		GridCellInfo17.StyleInfo.Text = "D"
		GridCellInfo18.Col = 4
		GridCellInfo18.Row = 0
		GridCellInfo18.StyleInfo.Text = "D#"
		GridCellInfo19.Col = 5
		GridCellInfo19.Row = 0
		GridCellInfo19.StyleInfo.Text = "E"
		GridCellInfo20.Col = 6
		GridCellInfo20.Row = 0
		GridCellInfo20.StyleInfo.Text = "F"
		GridCellInfo21.Col = 7
		GridCellInfo21.Row = 0
		GridCellInfo21.StyleInfo.Text = "F#"
		GridCellInfo22.Col = 8
		GridCellInfo22.Row = 0
		GridCellInfo22.StyleInfo.Text = "G"
		GridCellInfo23.Col = 9
		GridCellInfo23.Row = 0
		GridCellInfo23.StyleInfo.Text = "G#"
		GridCellInfo24.Col = 10
		GridCellInfo24.Row = 0
		GridCellInfo24.StyleInfo.Text = "A"
		GridCellInfo25.Col = 11
		GridCellInfo25.Row = 0
		GridCellInfo25.StyleInfo.Text = "A#"
		GridCellInfo26.Col = 12
		GridCellInfo26.Row = 0
		GridCellInfo26.StyleInfo.Text = "H"
		GridCellInfo27.Col = 1
		GridCellInfo27.Row = 1
		GridCellInfo28.Col = 1
		GridCellInfo28.Row = 2
		GridCellInfo29.Col = 1
		GridCellInfo29.Row = 3
		GridCellInfo30.Col = 1
		GridCellInfo30.Row = 4
		GridCellInfo31.Col = 1
		GridCellInfo31.Row = 5
		GridCellInfo32.Col = 1
		GridCellInfo32.Row = 6
		GridCellInfo33.Col = 1
		GridCellInfo33.Row = 7
		GridCellInfo34.Col = 1
		GridCellInfo34.Row = 8
		GridCellInfo35.Col = 1
		GridCellInfo35.Row = 9
		GridCellInfo36.Col = 1
		GridCellInfo36.Row = 10
		GridCellInfo37.Col = 1
		GridCellInfo37.Row = 11
		GridCellInfo38.Col = 9
		GridCellInfo38.Row = 11
		GridCellInfo38.StyleInfo.CellType = "Static"
		GridCellInfo38.StyleInfo.CellValueType = GetType(String)
		GridCellInfo38.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo38.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo39.Col = 10
		GridCellInfo39.Row = 11
		GridCellInfo39.StyleInfo.CellType = "Static"
		GridCellInfo39.StyleInfo.CellValueType = GetType(String)
		GridCellInfo39.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo39.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo40.Col = 11
		GridCellInfo40.Row = 11
		GridCellInfo40.StyleInfo.CellType = "Static"
		GridCellInfo40.StyleInfo.CellValueType = GetType(String)
		GridCellInfo40.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo40.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo41.Col = 12
		GridCellInfo41.Row = 11
		GridCellInfo41.StyleInfo.CellType = "Static"
		GridCellInfo41.StyleInfo.CellValueType = GetType(String)
		GridCellInfo41.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo41.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo41.StyleInfo.Text = ""
		Me.SfGridMidiOutMatrix.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4, GridCellInfo5, GridCellInfo6, GridCellInfo7, GridCellInfo8, GridCellInfo9, GridCellInfo10, GridCellInfo11, GridCellInfo12, GridCellInfo13, GridCellInfo14, GridCellInfo15, GridCellInfo16, GridCellInfo17, GridCellInfo18, GridCellInfo19, GridCellInfo20, GridCellInfo21, GridCellInfo22, GridCellInfo23, GridCellInfo24, GridCellInfo25, GridCellInfo26, GridCellInfo27, GridCellInfo28, GridCellInfo29, GridCellInfo30, GridCellInfo31, GridCellInfo32, GridCellInfo33, GridCellInfo34, GridCellInfo35, GridCellInfo36, GridCellInfo37, GridCellInfo38, GridCellInfo39, GridCellInfo40, GridCellInfo41})
		Me.SfGridMidiOutMatrix.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
		Me.SfGridMidiOutMatrix.Name = "SfGridMidiOutMatrix"
		Me.SfGridMidiOutMatrix.NumberedColHeaders = False
		Me.SfGridMidiOutMatrix.Properties.Buttons3D = False
		Me.SfGridMidiOutMatrix.Properties.FixedLinesColor = System.Drawing.Color.Black
		Me.SfGridMidiOutMatrix.Properties.GridLineColor = System.Drawing.Color.DarkGray
		Me.SfGridMidiOutMatrix.ResizeColsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
		Me.SfGridMidiOutMatrix.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
		Me.SfGridMidiOutMatrix.RowCount = 11
		Me.SfGridMidiOutMatrix.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
		Me.SfGridMidiOutMatrix.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
		Me.SfGridMidiOutMatrix.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeIntoCode
		Me.SfGridMidiOutMatrix.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
		Me.SfGridMidiOutMatrix.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.SfGridMidiOutMatrix.SmartSizeBox = False
		Me.SfGridMidiOutMatrix.ThemeName = "SystemTheme"
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiOutMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiOutMatrix.UseRightToLeftCompatibleTextBox = True
		Me.SfGridMidiOutMatrix.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
		'
		'MidiOutMatrixValue
		'
		resources.ApplyResources(Me.MidiOutMatrixValue, "MidiOutMatrixValue")
		Me.MidiOutMatrixValue.Name = "MidiOutMatrixValue"
		'
		'SfGridMidiInMatrix
		'
		Me.SfGridMidiInMatrix.AllowScrollCurrentCellInView = Syncfusion.Windows.Forms.Grid.GridScrollCurrentCellReason.None
		Me.SfGridMidiInMatrix.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
		Me.SfGridMidiInMatrix.BackColor = System.Drawing.Color.GhostWhite
		Header1.Name = "Header"
		Header1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		Header1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
		Header1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		Header1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
		Header1.StyleInfo.CellType = "Header"
		Header1.StyleInfo.Font.Bold = False
		Header1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		Header1.StyleInfo.Themed = False
		Header1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridBaseStyle4.Name = "Standard"
		GridBaseStyle4.StyleInfo.Font.Facename = "Segoe UI"
		GridBaseStyle4.StyleInfo.Font.Size = 9
		GridBaseStyle4.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
		GridBaseStyle4.StyleInfo.Themed = False
		GridBaseStyle5.Name = "Column Header"
		GridBaseStyle5.StyleInfo.BaseStyle = "Header"
		GridBaseStyle5.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle5.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle5.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridBaseStyle5.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		GridBaseStyle5.StyleInfo.Themed = False
		GridBaseStyle6.Name = "Row Header"
		GridBaseStyle6.StyleInfo.BaseStyle = "Header"
		GridBaseStyle6.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle6.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, System.Drawing.Color.DarkGray)
		GridBaseStyle6.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
		GridBaseStyle6.StyleInfo.Font.Bold = False
		GridBaseStyle6.StyleInfo.Font.Facename = "Segoe UI"
		GridBaseStyle6.StyleInfo.Font.Size = 9
		GridBaseStyle6.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridBaseStyle6.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
		GridBaseStyle6.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
		GridBaseStyle6.StyleInfo.Themed = False
		GridBaseStyle6.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		Me.SfGridMidiInMatrix.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {Header1, GridBaseStyle4, GridBaseStyle5, GridBaseStyle6})
		Me.SfGridMidiInMatrix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.SfGridMidiInMatrix.ColCount = 12
		Me.SfGridMidiInMatrix.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(4, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(5, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(6, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(7, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(8, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(9, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(10, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(11, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(12, 25)})
		Me.SfGridMidiInMatrix.ControllerOptions = Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells
		Me.SfGridMidiInMatrix.DefaultGridBorderStyle = Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid
		Me.SfGridMidiInMatrix.DefaultRowHeight = 22
		resources.ApplyResources(Me.SfGridMidiInMatrix, "SfGridMidiInMatrix")
		Me.SfGridMidiInMatrix.ForeColor = System.Drawing.SystemColors.ControlText
		GridCellInfo42.Col = -1
		GridCellInfo42.Row = -1
		GridCellInfo42.StyleInfo.Font.Bold = False
		GridCellInfo42.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo42.StyleInfo.Font.Italic = False
		GridCellInfo42.StyleInfo.Font.Size = 9
		GridCellInfo42.StyleInfo.Font.Strikeout = False
		GridCellInfo42.StyleInfo.Font.Underline = False
		GridCellInfo42.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo43.Col = -1
		GridCellInfo43.Row = -1
		GridCellInfo43.StyleInfo.Font.Bold = False
		GridCellInfo43.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo43.StyleInfo.Font.Italic = False
		GridCellInfo43.StyleInfo.Font.Size = 9
		GridCellInfo43.StyleInfo.Font.Strikeout = False
		GridCellInfo43.StyleInfo.Font.Underline = False
		GridCellInfo43.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo44.Col = -1
		GridCellInfo44.Row = -1
		GridCellInfo44.StyleInfo.Font.Bold = False
		GridCellInfo44.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo44.StyleInfo.Font.Italic = False
		GridCellInfo44.StyleInfo.Font.Size = 9
		GridCellInfo44.StyleInfo.Font.Strikeout = False
		GridCellInfo44.StyleInfo.Font.Underline = False
		GridCellInfo44.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo45.Col = -1
		GridCellInfo45.Row = -1
		GridCellInfo45.StyleInfo.Font.Bold = False
		GridCellInfo45.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo45.StyleInfo.Font.Italic = False
		GridCellInfo45.StyleInfo.Font.Size = 9
		GridCellInfo45.StyleInfo.Font.Strikeout = False
		GridCellInfo45.StyleInfo.Font.Underline = False
		GridCellInfo45.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo46.Col = -1
		GridCellInfo46.Row = -1
		GridCellInfo46.StyleInfo.Font.Bold = False
		GridCellInfo46.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo46.StyleInfo.Font.Italic = False
		GridCellInfo46.StyleInfo.Font.Size = 9
		GridCellInfo46.StyleInfo.Font.Strikeout = False
		GridCellInfo46.StyleInfo.Font.Underline = False
		GridCellInfo46.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo47.Col = -1
		GridCellInfo47.Row = -1
		GridCellInfo47.StyleInfo.Font.Bold = False
		GridCellInfo47.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo47.StyleInfo.Font.Italic = False
		GridCellInfo47.StyleInfo.Font.Size = 9
		GridCellInfo47.StyleInfo.Font.Strikeout = False
		GridCellInfo47.StyleInfo.Font.Underline = False
		GridCellInfo47.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo48.Col = -1
		GridCellInfo48.Row = -1
		GridCellInfo48.StyleInfo.Font.Bold = False
		GridCellInfo48.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo48.StyleInfo.Font.Italic = False
		GridCellInfo48.StyleInfo.Font.Size = 9
		GridCellInfo48.StyleInfo.Font.Strikeout = False
		GridCellInfo48.StyleInfo.Font.Underline = False
		GridCellInfo48.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo49.Col = -1
		GridCellInfo49.Row = -1
		GridCellInfo49.StyleInfo.Font.Bold = False
		GridCellInfo49.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo49.StyleInfo.Font.Italic = False
		GridCellInfo49.StyleInfo.Font.Size = 9
		GridCellInfo49.StyleInfo.Font.Strikeout = False
		GridCellInfo49.StyleInfo.Font.Underline = False
		GridCellInfo49.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo50.Col = -1
		GridCellInfo50.Row = -1
		GridCellInfo50.StyleInfo.Font.Bold = False
		GridCellInfo50.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo50.StyleInfo.Font.Italic = False
		GridCellInfo50.StyleInfo.Font.Size = 9
		GridCellInfo50.StyleInfo.Font.Strikeout = False
		GridCellInfo50.StyleInfo.Font.Underline = False
		GridCellInfo50.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo51.Col = -1
		GridCellInfo51.Row = -1
		GridCellInfo51.StyleInfo.Font.Bold = False
		GridCellInfo51.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo51.StyleInfo.Font.Italic = False
		GridCellInfo51.StyleInfo.Font.Size = 9
		GridCellInfo51.StyleInfo.Font.Strikeout = False
		GridCellInfo51.StyleInfo.Font.Underline = False
		GridCellInfo51.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo52.Col = -1
		GridCellInfo52.Row = -1
		GridCellInfo52.StyleInfo.Font.Bold = False
		GridCellInfo52.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo52.StyleInfo.Font.Italic = False
		GridCellInfo52.StyleInfo.Font.Size = 9
		GridCellInfo52.StyleInfo.Font.Strikeout = False
		GridCellInfo52.StyleInfo.Font.Underline = False
		GridCellInfo52.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo53.Col = -1
		GridCellInfo53.Row = -1
		GridCellInfo53.StyleInfo.Font.Bold = False
		GridCellInfo53.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo53.StyleInfo.Font.Italic = False
		GridCellInfo53.StyleInfo.Font.Size = 9
		GridCellInfo53.StyleInfo.Font.Strikeout = False
		GridCellInfo53.StyleInfo.Font.Underline = False
		GridCellInfo53.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo54.Col = -1
		GridCellInfo54.Row = -1
		GridCellInfo54.StyleInfo.Font.Bold = False
		GridCellInfo54.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo54.StyleInfo.Font.Italic = False
		GridCellInfo54.StyleInfo.Font.Size = 9
		GridCellInfo54.StyleInfo.Font.Strikeout = False
		GridCellInfo54.StyleInfo.Font.Underline = False
		GridCellInfo54.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo55.Col = -1
		GridCellInfo55.Row = -1
		GridCellInfo55.StyleInfo.Font.Bold = False
		GridCellInfo55.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo55.StyleInfo.Font.Italic = False
		GridCellInfo55.StyleInfo.Font.Size = 9
		GridCellInfo55.StyleInfo.Font.Strikeout = False
		GridCellInfo55.StyleInfo.Font.Underline = False
		GridCellInfo55.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo56.Col = -1
		GridCellInfo56.Row = -1
		GridCellInfo56.StyleInfo.Font.Bold = False
		GridCellInfo56.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo56.StyleInfo.Font.Italic = False
		GridCellInfo56.StyleInfo.Font.Size = 9
		GridCellInfo56.StyleInfo.Font.Strikeout = False
		GridCellInfo56.StyleInfo.Font.Underline = False
		GridCellInfo56.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo57.Col = -1
		GridCellInfo57.Row = -1
		GridCellInfo57.StyleInfo.Font.Bold = False
		GridCellInfo57.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo57.StyleInfo.Font.Italic = False
		GridCellInfo57.StyleInfo.Font.Size = 9
		GridCellInfo57.StyleInfo.Font.Strikeout = False
		GridCellInfo57.StyleInfo.Font.Underline = False
		GridCellInfo57.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo58.Col = -1
		GridCellInfo58.Row = -1
		GridCellInfo58.StyleInfo.Font.Bold = False
		GridCellInfo58.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo58.StyleInfo.Font.Italic = False
		GridCellInfo58.StyleInfo.Font.Size = 9
		GridCellInfo58.StyleInfo.Font.Strikeout = False
		GridCellInfo58.StyleInfo.Font.Underline = False
		GridCellInfo58.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo59.Col = -1
		GridCellInfo59.Row = -1
		GridCellInfo59.StyleInfo.Font.Bold = False
		GridCellInfo59.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo59.StyleInfo.Font.Italic = False
		GridCellInfo59.StyleInfo.Font.Size = 9
		GridCellInfo59.StyleInfo.Font.Strikeout = False
		GridCellInfo59.StyleInfo.Font.Underline = False
		GridCellInfo59.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo60.Col = -1
		GridCellInfo60.Row = -1
		GridCellInfo60.StyleInfo.Font.Bold = False
		GridCellInfo60.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo60.StyleInfo.Font.Italic = False
		GridCellInfo60.StyleInfo.Font.Size = 9
		GridCellInfo60.StyleInfo.Font.Strikeout = False
		GridCellInfo60.StyleInfo.Font.Underline = False
		GridCellInfo60.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo61.Col = -1
		GridCellInfo61.Row = -1
		GridCellInfo61.StyleInfo.Font.Bold = False
		GridCellInfo61.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo61.StyleInfo.Font.Italic = False
		GridCellInfo61.StyleInfo.Font.Size = 9
		GridCellInfo61.StyleInfo.Font.Strikeout = False
		GridCellInfo61.StyleInfo.Font.Underline = False
		GridCellInfo61.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo62.Col = -1
		GridCellInfo62.Row = -1
		GridCellInfo62.StyleInfo.Font.Bold = False
		GridCellInfo62.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo62.StyleInfo.Font.Italic = False
		GridCellInfo62.StyleInfo.Font.Size = 9
		GridCellInfo62.StyleInfo.Font.Strikeout = False
		GridCellInfo62.StyleInfo.Font.Underline = False
		GridCellInfo62.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo63.Col = -1
		GridCellInfo63.Row = -1
		GridCellInfo63.StyleInfo.Font.Bold = False
		GridCellInfo63.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo63.StyleInfo.Font.Italic = False
		GridCellInfo63.StyleInfo.Font.Size = 9
		GridCellInfo63.StyleInfo.Font.Strikeout = False
		GridCellInfo63.StyleInfo.Font.Underline = False
		GridCellInfo63.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo64.Col = -1
		GridCellInfo64.Row = -1
		GridCellInfo64.StyleInfo.Font.Bold = False
		GridCellInfo64.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo64.StyleInfo.Font.Italic = False
		GridCellInfo64.StyleInfo.Font.Size = 9
		GridCellInfo64.StyleInfo.Font.Strikeout = False
		GridCellInfo64.StyleInfo.Font.Underline = False
		GridCellInfo64.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo65.Col = -1
		GridCellInfo65.Row = -1
		GridCellInfo65.StyleInfo.Font.Bold = False
		GridCellInfo65.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo65.StyleInfo.Font.Italic = False
		GridCellInfo65.StyleInfo.Font.Size = 9
		GridCellInfo65.StyleInfo.Font.Strikeout = False
		GridCellInfo65.StyleInfo.Font.Underline = False
		GridCellInfo65.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo66.Col = -1
		GridCellInfo66.Row = -1
		GridCellInfo66.StyleInfo.Font.Bold = False
		GridCellInfo66.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo66.StyleInfo.Font.Italic = False
		GridCellInfo66.StyleInfo.Font.Size = 9
		GridCellInfo66.StyleInfo.Font.Strikeout = False
		GridCellInfo66.StyleInfo.Font.Underline = False
		GridCellInfo66.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo67.Col = -1
		GridCellInfo67.Row = -1
		GridCellInfo67.StyleInfo.Font.Bold = False
		GridCellInfo67.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo67.StyleInfo.Font.Italic = False
		GridCellInfo67.StyleInfo.Font.Size = 9
		GridCellInfo67.StyleInfo.Font.Strikeout = False
		GridCellInfo67.StyleInfo.Font.Underline = False
		GridCellInfo67.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo68.Col = -1
		GridCellInfo68.Row = -1
		GridCellInfo68.StyleInfo.Font.Bold = False
		GridCellInfo68.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo68.StyleInfo.Font.Italic = False
		GridCellInfo68.StyleInfo.Font.Size = 9
		GridCellInfo68.StyleInfo.Font.Strikeout = False
		GridCellInfo68.StyleInfo.Font.Underline = False
		GridCellInfo68.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo69.Col = -1
		GridCellInfo69.Row = -1
		GridCellInfo69.StyleInfo.Font.Bold = False
		GridCellInfo69.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo69.StyleInfo.Font.Italic = False
		GridCellInfo69.StyleInfo.Font.Size = 9
		GridCellInfo69.StyleInfo.Font.Strikeout = False
		GridCellInfo69.StyleInfo.Font.Underline = False
		GridCellInfo69.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo70.Col = -1
		GridCellInfo70.Row = -1
		GridCellInfo70.StyleInfo.Font.Bold = False
		GridCellInfo70.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo70.StyleInfo.Font.Italic = False
		GridCellInfo70.StyleInfo.Font.Size = 9
		GridCellInfo70.StyleInfo.Font.Strikeout = False
		GridCellInfo70.StyleInfo.Font.Underline = False
		GridCellInfo70.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo71.Col = -1
		GridCellInfo71.Row = -1
		GridCellInfo71.StyleInfo.Font.Bold = False
		GridCellInfo71.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo71.StyleInfo.Font.Italic = False
		GridCellInfo71.StyleInfo.Font.Size = 9
		GridCellInfo71.StyleInfo.Font.Strikeout = False
		GridCellInfo71.StyleInfo.Font.Underline = False
		GridCellInfo71.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo72.Col = -1
		GridCellInfo72.Row = -1
		GridCellInfo72.StyleInfo.Font.Bold = False
		GridCellInfo72.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo72.StyleInfo.Font.Italic = False
		GridCellInfo72.StyleInfo.Font.Size = 9
		GridCellInfo72.StyleInfo.Font.Strikeout = False
		GridCellInfo72.StyleInfo.Font.Underline = False
		GridCellInfo72.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
		GridCellInfo72.StyleInfo.Text = ""
		GridCellInfo73.Col = 1
		GridCellInfo73.Row = -1
		GridCellInfo73.StyleInfo.CellType = "CheckBox"
		GridCellInfo73.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo73.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo73.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo73.StyleInfo.Font.Bold = False
		GridCellInfo73.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo73.StyleInfo.Font.Size = 9
		GridCellInfo73.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo73.StyleInfo.Text = "False"
		GridCellInfo73.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo74.Col = 2
		GridCellInfo74.Row = -1
		GridCellInfo74.StyleInfo.CellType = "CheckBox"
		GridCellInfo74.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo74.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo74.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo74.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo74.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo75.Col = 3
		GridCellInfo75.Row = -1
		GridCellInfo75.StyleInfo.CellType = "CheckBox"
		GridCellInfo75.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo75.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo75.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo75.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo75.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo76.Col = 4
		GridCellInfo76.Row = -1
		GridCellInfo76.StyleInfo.CellType = "CheckBox"
		GridCellInfo76.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo76.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo76.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo76.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo76.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo77.Col = 5
		GridCellInfo77.Row = -1
		GridCellInfo77.StyleInfo.CellType = "CheckBox"
		GridCellInfo77.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo77.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo77.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo77.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo77.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo78.Col = 6
		GridCellInfo78.Row = -1
		GridCellInfo78.StyleInfo.CellType = "CheckBox"
		GridCellInfo78.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo78.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo78.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo78.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo78.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo79.Col = 7
		GridCellInfo79.Row = -1
		GridCellInfo79.StyleInfo.CellType = "CheckBox"
		GridCellInfo79.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo79.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo79.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo79.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo79.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo80.Col = 8
		GridCellInfo80.Row = -1
		GridCellInfo80.StyleInfo.CellType = "CheckBox"
		GridCellInfo80.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo80.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo80.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo80.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo80.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo81.Col = 9
		GridCellInfo81.Row = -1
		GridCellInfo81.StyleInfo.CellType = "CheckBox"
		GridCellInfo81.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo81.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo81.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo81.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo81.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo82.Col = 10
		GridCellInfo82.Row = -1
		GridCellInfo82.StyleInfo.CellType = "CheckBox"
		GridCellInfo82.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo82.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo82.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo82.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo82.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo83.Col = 11
		GridCellInfo83.Row = -1
		GridCellInfo83.StyleInfo.CellType = "CheckBox"
		GridCellInfo83.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo83.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo83.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo83.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo83.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo84.Col = 12
		GridCellInfo84.Row = -1
		GridCellInfo84.StyleInfo.CellType = "CheckBox"
		GridCellInfo84.StyleInfo.CellValueType = GetType(Boolean)
		GridCellInfo84.StyleInfo.CheckBoxOptions.CheckedValue = "True"
		GridCellInfo84.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
		GridCellInfo84.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo84.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
		GridCellInfo85.Col = 0
		GridCellInfo85.Row = 0
		GridCellInfo85.StyleInfo.Font.Bold = False
		GridCellInfo85.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
		GridCellInfo85.StyleInfo.Text = "#"
		GridCellInfo86.Col = 1
		GridCellInfo86.Row = 0
		GridCellInfo86.StyleInfo.Font.Bold = False
		GridCellInfo86.StyleInfo.Font.Facename = "Segoe UI"
		GridCellInfo86.StyleInfo.Text = "C"
		GridCellInfo87.Col = 2
		GridCellInfo87.Row = 0
		GridCellInfo87.StyleInfo.Text = "C#"
		GridCellInfo88.Col = 3
		GridCellInfo88.Row = 0
		GridCellInfo88.StyleInfo.Text = "D"
		GridCellInfo89.Col = 4
		GridCellInfo89.Row = 0
		GridCellInfo89.StyleInfo.Text = "D#"
		GridCellInfo90.Col = 5
		GridCellInfo90.Row = 0
		GridCellInfo90.StyleInfo.Text = "E"
		GridCellInfo91.Col = 6
		GridCellInfo91.Row = 0
		GridCellInfo91.StyleInfo.Text = "F"
		GridCellInfo92.Col = 7
		GridCellInfo92.Row = 0
		GridCellInfo92.StyleInfo.Text = "F#"
		GridCellInfo93.Col = 8
		GridCellInfo93.Row = 0
		GridCellInfo93.StyleInfo.Text = "G"
		GridCellInfo94.Col = 9
		GridCellInfo94.Row = 0
		GridCellInfo94.StyleInfo.Text = "G#"
		GridCellInfo95.Col = 10
		GridCellInfo95.Row = 0
		GridCellInfo95.StyleInfo.Text = "A"
		GridCellInfo96.Col = 11
		GridCellInfo96.Row = 0
		GridCellInfo96.StyleInfo.Text = "A#"
		GridCellInfo97.Col = 12
		GridCellInfo97.Row = 0
		GridCellInfo97.StyleInfo.Text = "H"
		GridCellInfo98.Col = 1
		GridCellInfo98.Row = 1
		GridCellInfo99.Col = 1
		GridCellInfo99.Row = 2
		GridCellInfo100.Col = 1
		GridCellInfo100.Row = 3
		GridCellInfo101.Col = 1
		GridCellInfo101.Row = 4
		GridCellInfo102.Col = 1
		GridCellInfo102.Row = 5
		GridCellInfo103.Col = 1
		GridCellInfo103.Row = 6
		GridCellInfo104.Col = 1
		GridCellInfo104.Row = 7
		GridCellInfo105.Col = 1
		GridCellInfo105.Row = 8
		GridCellInfo106.Col = 1
		GridCellInfo106.Row = 9
		GridCellInfo107.Col = 1
		GridCellInfo107.Row = 10
		GridCellInfo108.Col = 1
		GridCellInfo108.Row = 11
		GridCellInfo109.Col = 9
		GridCellInfo109.Row = 11
		GridCellInfo109.StyleInfo.CellType = "Static"
		GridCellInfo109.StyleInfo.CellValueType = GetType(String)
		GridCellInfo109.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo109.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo110.Col = 10
		GridCellInfo110.Row = 11
		GridCellInfo110.StyleInfo.CellType = "Static"
		GridCellInfo110.StyleInfo.CellValueType = GetType(String)
		GridCellInfo110.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo110.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo111.Col = 11
		GridCellInfo111.Row = 11
		GridCellInfo111.StyleInfo.CellType = "Static"
		GridCellInfo111.StyleInfo.CellValueType = GetType(String)
		GridCellInfo111.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo111.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo112.Col = 12
		GridCellInfo112.Row = 11
		GridCellInfo112.StyleInfo.CellType = "Static"
		GridCellInfo112.StyleInfo.CellValueType = GetType(String)
		GridCellInfo112.StyleInfo.CheckBoxOptions.CheckedValue = "1"
		GridCellInfo112.StyleInfo.CheckBoxOptions.UncheckedValue = "0"
		GridCellInfo112.StyleInfo.Text = ""
		Me.SfGridMidiInMatrix.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo42, GridCellInfo43, GridCellInfo44, GridCellInfo45, GridCellInfo46, GridCellInfo47, GridCellInfo48, GridCellInfo49, GridCellInfo50, GridCellInfo51, GridCellInfo52, GridCellInfo53, GridCellInfo54, GridCellInfo55, GridCellInfo56, GridCellInfo57, GridCellInfo58, GridCellInfo59, GridCellInfo60, GridCellInfo61, GridCellInfo62, GridCellInfo63, GridCellInfo64, GridCellInfo65, GridCellInfo66, GridCellInfo67, GridCellInfo68, GridCellInfo69, GridCellInfo70, GridCellInfo71, GridCellInfo72, GridCellInfo73, GridCellInfo74, GridCellInfo75, GridCellInfo76, GridCellInfo77, GridCellInfo78, GridCellInfo79, GridCellInfo80, GridCellInfo81, GridCellInfo82, GridCellInfo83, GridCellInfo84, GridCellInfo85, GridCellInfo86, GridCellInfo87, GridCellInfo88, GridCellInfo89, GridCellInfo90, GridCellInfo91, GridCellInfo92, GridCellInfo93, GridCellInfo94, GridCellInfo95, GridCellInfo96, GridCellInfo97, GridCellInfo98, GridCellInfo99, GridCellInfo100, GridCellInfo101, GridCellInfo102, GridCellInfo103, GridCellInfo104, GridCellInfo105, GridCellInfo106, GridCellInfo107, GridCellInfo108, GridCellInfo109, GridCellInfo110, GridCellInfo111, GridCellInfo112})
		Me.SfGridMidiInMatrix.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
		Me.SfGridMidiInMatrix.Name = "SfGridMidiInMatrix"
		Me.SfGridMidiInMatrix.NumberedColHeaders = False
		Me.SfGridMidiInMatrix.Properties.Buttons3D = False
		Me.SfGridMidiInMatrix.Properties.FixedLinesColor = System.Drawing.Color.Black
		Me.SfGridMidiInMatrix.Properties.GridLineColor = System.Drawing.Color.DarkGray
		Me.SfGridMidiInMatrix.ResizeColsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
		Me.SfGridMidiInMatrix.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
		Me.SfGridMidiInMatrix.RowCount = 11
		Me.SfGridMidiInMatrix.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
		Me.SfGridMidiInMatrix.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
		Me.SfGridMidiInMatrix.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeIntoCode
		Me.SfGridMidiInMatrix.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
		Me.SfGridMidiInMatrix.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.SfGridMidiInMatrix.SmartSizeBox = False
		Me.SfGridMidiInMatrix.ThemeName = "SystemTheme"
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
		Me.SfGridMidiInMatrix.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		Me.SfGridMidiInMatrix.UseRightToLeftCompatibleTextBox = True
		Me.SfGridMidiInMatrix.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
		'
		'MidiInMatrixValue
		'
		resources.ApplyResources(Me.MidiInMatrixValue, "MidiInMatrixValue")
		Me.MidiInMatrixValue.Name = "MidiInMatrixValue"
		'
		'lblMidiOut
		'
		Me.lblMidiOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		resources.ApplyResources(Me.lblMidiOut, "lblMidiOut")
		Me.lblMidiOut.Name = "lblMidiOut"
		'
		'lblMidiIn
		'
		Me.lblMidiIn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		resources.ApplyResources(Me.lblMidiIn, "lblMidiIn")
		Me.lblMidiIn.Name = "lblMidiIn"
		'
		'btnClose
		'
		resources.ApplyResources(Me.btnClose, "btnClose")
		Me.btnClose.Name = "btnClose"
		Me.btnClose.TabStop = False
		Me.btnClose.UseVisualStyleBackColor = True
		'
		'chkAlwaysOnTop
		'
		resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
		Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
		Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
		'
		'btnClearAllMidiInMatrix
		'
		resources.ApplyResources(Me.btnClearAllMidiInMatrix, "btnClearAllMidiInMatrix")
		Me.btnClearAllMidiInMatrix.Name = "btnClearAllMidiInMatrix"
		Me.btnClearAllMidiInMatrix.TabStop = False
		Me.btnClearAllMidiInMatrix.UseVisualStyleBackColor = True
		'
		'btnClearAllMidiOutMatrix
		'
		resources.ApplyResources(Me.btnClearAllMidiOutMatrix, "btnClearAllMidiOutMatrix")
		Me.btnClearAllMidiOutMatrix.Name = "btnClearAllMidiOutMatrix"
		Me.btnClearAllMidiOutMatrix.TabStop = False
		Me.btnClearAllMidiOutMatrix.UseVisualStyleBackColor = True
		'
		'lblChannel
		'
		resources.ApplyResources(Me.lblChannel, "lblChannel")
		Me.lblChannel.Name = "lblChannel"
		'
		'MIDIMatrix
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.lblChannel)
		Me.Controls.Add(Me.lblMidiOut)
		Me.Controls.Add(Me.SfGridMidiOutMatrix)
		Me.Controls.Add(Me.lblMidiIn)
		Me.Controls.Add(Me.btnClearAllMidiOutMatrix)
		Me.Controls.Add(Me.SfGridMidiInMatrix)
		Me.Controls.Add(Me.MidiOutMatrixValue)
		Me.Controls.Add(Me.MidiInMatrixValue)
		Me.Controls.Add(Me.chkAlwaysOnTop)
		Me.Controls.Add(Me.btnClearAllMidiInMatrix)
		Me.Controls.Add(Me.hscMidiMatrixChannelNumber)
		Me.Controls.Add(Me.btnClose)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.Name = "MIDIMatrix"
		CType(Me.SfGridMidiOutMatrix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SfGridMidiInMatrix, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents hscMidiMatrixChannelNumber As System.Windows.Forms.HScrollBar
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblMidiOut As System.Windows.Forms.Label
    Friend WithEvents lblMidiIn As System.Windows.Forms.Label
    Friend WithEvents MidiOutMatrixValue As System.Windows.Forms.Label
    Friend WithEvents MidiInMatrixValue As System.Windows.Forms.Label
    Friend WithEvents SfGridMidiInMatrix As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents SfGridMidiOutMatrix As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox

    Friend WithEvents btnClearAllMidiInMatrix As System.Windows.Forms.Button
    Friend WithEvents btnClearAllMidiOutMatrix As System.Windows.Forms.Button
    Friend WithEvents lblChannel As System.Windows.Forms.Label
End Class
