Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements TreeHelpers.Controls.IRangeEditorSupport

    Friend WithEvents txtSend1 As System.Windows.Forms.TextBox
    Friend WithEvents btnSend1 As System.Windows.Forms.Button
    Friend WithEvents pnlInputOutput As System.Windows.Forms.Panel
    Friend WithEvents chkMotorStatus As System.Windows.Forms.CheckBox
    Friend WithEvents grpMotorStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lstMotor1 As LedView
    Friend WithEvents lstMotor3 As LedView
    Friend WithEvents lstMotor2 As LedView
    Friend WithEvents txtSend5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSend4 As System.Windows.Forms.TextBox
    Friend WithEvents btnViewConsole As System.Windows.Forms.Button
    Friend WithEvents btnSend5 As System.Windows.Forms.Button
    Friend WithEvents txtSend2 As System.Windows.Forms.TextBox
    Friend WithEvents btnSend4 As System.Windows.Forms.Button
    Friend WithEvents btnSend2 As System.Windows.Forms.Button
    Friend WithEvents txtSend3 As System.Windows.Forms.TextBox
    Friend WithEvents btnSend3 As System.Windows.Forms.Button
    Friend WithEvents pnlMotor3 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlMotor2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlMotor1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents picCollapseAll1 As System.Windows.Forms.PictureBox
    Friend WithEvents picExpandAll1 As System.Windows.Forms.PictureBox
    Friend WithEvents picExpandAll2 As System.Windows.Forms.PictureBox
    Friend WithEvents picCollapseAll2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents diagnosticsControl As PrilaTro.DiagnosticsControl
    Friend WithEvents timerUpdateLog As System.Windows.Forms.Timer
    Friend WithEvents btnClearRx As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button

End Class
