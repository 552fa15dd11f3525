<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VSTInfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VSTInfo))
        Me.btnVSTParameterInfo = New System.Windows.Forms.Button()
        Me.btnVSTInfo = New System.Windows.Forms.Button()
        Me.btnLoadVST = New System.Windows.Forms.Button()
        Me.btnUnloadVST = New System.Windows.Forms.Button()
        Me.btnVSTProgramInfo = New System.Windows.Forms.Button()
        Me.pnlVSTEditor = New System.Windows.Forms.Panel()
        Me.lstVSTInfo = New System.Windows.Forms.ListBox()
        Me.tbarVSTValue = New System.Windows.Forms.TrackBar()
        Me.updVSTParameter = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkVSTActive = New System.Windows.Forms.CheckBox()
        Me.lblVSTValue = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbVSTValueScale = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.tbarVSTValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updVSTParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVSTParameterInfo
        '
        resources.ApplyResources(Me.btnVSTParameterInfo, "btnVSTParameterInfo")
        Me.btnVSTParameterInfo.Name = "btnVSTParameterInfo"
        Me.btnVSTParameterInfo.UseVisualStyleBackColor = True
        '
        'btnVSTInfo
        '
        resources.ApplyResources(Me.btnVSTInfo, "btnVSTInfo")
        Me.btnVSTInfo.Name = "btnVSTInfo"
        Me.btnVSTInfo.UseVisualStyleBackColor = True
        '
        'btnLoadVST
        '
        resources.ApplyResources(Me.btnLoadVST, "btnLoadVST")
        Me.btnLoadVST.Name = "btnLoadVST"
        Me.btnLoadVST.UseVisualStyleBackColor = True
        '
        'btnUnloadVST
        '
        resources.ApplyResources(Me.btnUnloadVST, "btnUnloadVST")
        Me.btnUnloadVST.Name = "btnUnloadVST"
        Me.btnUnloadVST.UseVisualStyleBackColor = True
        '
        'btnVSTProgramInfo
        '
        resources.ApplyResources(Me.btnVSTProgramInfo, "btnVSTProgramInfo")
        Me.btnVSTProgramInfo.Name = "btnVSTProgramInfo"
        Me.btnVSTProgramInfo.UseVisualStyleBackColor = True
        '
        'pnlVSTEditor
        '
        resources.ApplyResources(Me.pnlVSTEditor, "pnlVSTEditor")
        Me.pnlVSTEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlVSTEditor.Name = "pnlVSTEditor"
        '
        'lstVSTInfo
        '
        resources.ApplyResources(Me.lstVSTInfo, "lstVSTInfo")
        Me.lstVSTInfo.BackColor = System.Drawing.Color.GhostWhite
        Me.lstVSTInfo.ForeColor = System.Drawing.Color.Black
        Me.lstVSTInfo.FormattingEnabled = True
        Me.lstVSTInfo.Name = "lstVSTInfo"
        '
        'tbarVSTValue
        '
        resources.ApplyResources(Me.tbarVSTValue, "tbarVSTValue")
        Me.tbarVSTValue.Maximum = 100
        Me.tbarVSTValue.Name = "tbarVSTValue"
        Me.tbarVSTValue.Tag = "XC"
        Me.tbarVSTValue.TickFrequency = 100
        Me.tbarVSTValue.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tbarVSTValue.Value = 30
        '
        'updVSTParameter
        '
        resources.ApplyResources(Me.updVSTParameter, "updVSTParameter")
        Me.updVSTParameter.BackColor = System.Drawing.Color.GhostWhite
        Me.updVSTParameter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.updVSTParameter.Name = "updVSTParameter"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkVSTActive
        '
        resources.ApplyResources(Me.chkVSTActive, "chkVSTActive")
        Me.chkVSTActive.Name = "chkVSTActive"
        Me.chkVSTActive.UseVisualStyleBackColor = True
        '
        'lblVSTValue
        '
        resources.ApplyResources(Me.lblVSTValue, "lblVSTValue")
        Me.lblVSTValue.BackColor = System.Drawing.Color.GhostWhite
        Me.lblVSTValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVSTValue.Name = "lblVSTValue"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmbVSTValueScale
        '
        resources.ApplyResources(Me.cmbVSTValueScale, "cmbVSTValueScale")
        Me.cmbVSTValueScale.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbVSTValueScale.FormattingEnabled = True
        Me.cmbVSTValueScale.Items.AddRange(New Object() {resources.GetString("cmbVSTValueScale.Items"), resources.GetString("cmbVSTValueScale.Items1"), resources.GetString("cmbVSTValueScale.Items2"), resources.GetString("cmbVSTValueScale.Items3"), resources.GetString("cmbVSTValueScale.Items4"), resources.GetString("cmbVSTValueScale.Items5"), resources.GetString("cmbVSTValueScale.Items6"), resources.GetString("cmbVSTValueScale.Items7"), resources.GetString("cmbVSTValueScale.Items8"), resources.GetString("cmbVSTValueScale.Items9")})
        Me.cmbVSTValueScale.Name = "cmbVSTValueScale"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'VSTInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbVSTValueScale)
        Me.Controls.Add(Me.lblVSTValue)
        Me.Controls.Add(Me.chkVSTActive)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.updVSTParameter)
        Me.Controls.Add(Me.tbarVSTValue)
        Me.Controls.Add(Me.lstVSTInfo)
        Me.Controls.Add(Me.pnlVSTEditor)
        Me.Controls.Add(Me.btnVSTProgramInfo)
        Me.Controls.Add(Me.btnVSTInfo)
        Me.Controls.Add(Me.btnUnloadVST)
        Me.Controls.Add(Me.btnLoadVST)
        Me.Controls.Add(Me.btnVSTParameterInfo)
        Me.Name = "VSTInfo"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        CType(Me.tbarVSTValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updVSTParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnVSTParameterInfo As System.Windows.Forms.Button
    Friend WithEvents btnVSTInfo As System.Windows.Forms.Button
    Friend WithEvents btnLoadVST As System.Windows.Forms.Button
    Friend WithEvents btnUnloadVST As System.Windows.Forms.Button
    Friend WithEvents btnVSTProgramInfo As System.Windows.Forms.Button
    Friend WithEvents pnlVSTEditor As System.Windows.Forms.Panel
    Friend WithEvents lstVSTInfo As System.Windows.Forms.ListBox
    Friend WithEvents tbarVSTValue As System.Windows.Forms.TrackBar
    Friend WithEvents updVSTParameter As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkVSTActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblVSTValue As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbVSTValueScale As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
