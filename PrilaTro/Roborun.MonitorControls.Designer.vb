Partial Class Roborun
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkControllerAutoConfigure As System.Windows.Forms.CheckBox
    Friend WithEvents chkFault As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkDigitalOutputs As System.Windows.Forms.CheckBox
    Friend WithEvents chkDigitalInputs As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnalogInputs As System.Windows.Forms.CheckBox
    Friend WithEvents chkPulseInputs As System.Windows.Forms.CheckBox
    Friend WithEvents workerLoadFromController As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnAddRemoveLock As System.Windows.Forms.Button
    Friend WithEvents LogViewer1 As TreeDesigner.UserControls.LogViewerControl
    Friend WithEvents lstStatus As LedView
    Friend WithEvents lstFault As LedView
    Friend WithEvents lstDigitalInputs As LedView
    Friend WithEvents btnUpdateFirmwareUSB As System.Windows.Forms.Button
    Friend WithEvents btnViewPinout As System.Windows.Forms.Button
    Friend WithEvents tpSyntax As System.Windows.Forms.TabPage
    Friend WithEvents syntaxEditor As Evrelio.MicroBasic.Editor
    Friend WithEvents workerDownloadCode As System.ComponentModel.BackgroundWorker
    Friend WithEvents timerChangeList As System.Windows.Forms.Timer
    Friend WithEvents chkJoin As System.Windows.Forms.CheckBox
    Friend WithEvents timerRevision As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents btnSetTime As System.Windows.Forms.Button
    Friend WithEvents btnGetTime As System.Windows.Forms.Button
    Friend WithEvents tpSdCard As System.Windows.Forms.TabPage
    Friend WithEvents fileViewer As TreeDesigner.SDCardFileViewer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ddlComPort As System.Windows.Forms.ComboBox
    Friend WithEvents btnRestart As System.Windows.Forms.Button
    Friend WithEvents btnUpdateScript As System.Windows.Forms.Button
    Friend WithEvents btnR2S3Plus As System.Windows.Forms.Button
    Friend WithEvents btnR2S3PlusPlus As System.Windows.Forms.Button
    Friend WithEvents txtR2S3Value As System.Windows.Forms.TextBox
    Friend WithEvents btnR2S3MinusMinus As System.Windows.Forms.Button
    Friend WithEvents btnR2S3Stop As System.Windows.Forms.Button
    Friend WithEvents btnR2S3Minus As System.Windows.Forms.Button
    Friend WithEvents trkR2S3 As System.Windows.Forms.TrackBar
    Protected WithEvents LogoBox As System.Windows.Forms.PictureBox
    Protected WithEvents lblFID As System.Windows.Forms.ToolStripStatusLabel
    Protected WithEvents lblApplicationTitle As System.Windows.Forms.Label
    Protected WithEvents lblRevision As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

End Class
