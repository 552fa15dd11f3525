<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents cmbDSWASAPIBufferSize As System.Windows.Forms.ComboBox
    Friend WithEvents txtASIOPanel As System.Windows.Forms.Label
    Friend WithEvents txtDSBufferSize As System.Windows.Forms.Label
    Friend WithEvents ADX1 As AxLIBADX.AxLIBADX
    Friend WithEvents ADX2 As AxLIBADX.AxLIBADX
    Friend WithEvents ADX3 As AxLIBADX.AxLIBADX
    Friend WithEvents PreferencesToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblTouchHeight As System.Windows.Forms.Label
    Friend WithEvents lblTouchWidth As System.Windows.Forms.Label
End Class
