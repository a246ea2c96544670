Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements PrilaTro.TreeHelpers.Controls.IRangeEditorSupport


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim _treeViewFormatStyle1 As New LidorSystems.IntegralUI.Lists.Style.TreeViewFormatStyle
        Dim _borderCornerShape1 As New LidorSystems.IntegralUI.Style.BorderCornerShape
        Dim _listItemColorStyle1 As New LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle
        Dim _listItemFormatStyle1 As New LidorSystems.IntegralUI.Lists.Style.ListItemFormatStyle
        Dim _borderCornerShape2 As New LidorSystems.IntegralUI.Style.BorderCornerShape
        Me.treeControlBoard = New LidorSystems.IntegralUI.Lists.TreeView
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabConfig = New System.Windows.Forms.TabPage
        Me.picExpandAll2 = New System.Windows.Forms.PictureBox
        Me.picExpandAll1 = New System.Windows.Forms.PictureBox
        Me.picCollapseAll2 = New System.Windows.Forms.PictureBox
        Me.picCollapseAll1 = New System.Windows.Forms.PictureBox
        Me.chkControllerAutoConfigure = New System.Windows.Forms.CheckBox
        Me.btnAddRemoveLock = New System.Windows.Forms.Button
        Me.btnRestoreFactoryDefaults = New System.Windows.Forms.Button
        Me.btnSaveToDisk = New System.Windows.Forms.Button
        Me.btnLoadFromDisk = New System.Windows.Forms.Button
        Me.btnSaveToController = New System.Windows.Forms.Button
        Me.btnLoadFromController = New System.Windows.Forms.Button
        Me.treePowerBoard = New LidorSystems.IntegralUI.Lists.TreeView
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabRun = New System.Windows.Forms.TabPage
        Me.pnlInputOutput = New System.Windows.Forms.Panel
        Me.chkAnalogInputs = New System.Windows.Forms.CheckBox
        Me.chkMotorStatus = New System.Windows.Forms.CheckBox
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.chkDigitalOutputs = New System.Windows.Forms.CheckBox
        Me.chkPulseInputs = New System.Windows.Forms.CheckBox
        Me.chkDigitalInputs = New System.Windows.Forms.CheckBox
        Me.grpMotorStatus = New System.Windows.Forms.GroupBox
        Me.pnlMotor3 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.lstMotor3 = New LedView
        Me.pnlMotor2 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.lstMotor2 = New LedView
        Me.pnlMotor1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstMotor1 = New LedView
        Me.RCB200DOutputs = New System.Windows.Forms.GroupBox
        Me.lstDigitalOutputs = New LedIndicatorList
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstStatus = New LedView
        Me.chkFault = New System.Windows.Forms.CheckBox
        Me.RCB200AInputs = New System.Windows.Forms.GroupBox
        Me.lstAnalogInputs = New PrilaTro.TreeDesigner.UserControls.TextBoxList
        Me.RCB200DInputs = New System.Windows.Forms.GroupBox
        Me.lstDigitalInputs = New LedView
        Me.PulseBoxR2 = New System.Windows.Forms.GroupBox
        Me.lstPulseInputs = New PrilaTro.TreeDesigner.UserControls.TextBoxList
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lstFault = New LedView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtSend5 = New System.Windows.Forms.TextBox
        Me.txtSend4 = New System.Windows.Forms.TextBox
        Me.btnViewConsole = New System.Windows.Forms.Button
        Me.btnSend5 = New System.Windows.Forms.Button
        Me.txtSend2 = New System.Windows.Forms.TextBox
        Me.btnSend4 = New System.Windows.Forms.Button
        Me.btnSend2 = New System.Windows.Forms.Button
        Me.txtSend3 = New System.Windows.Forms.TextBox
        Me.btnSend3 = New System.Windows.Forms.Button
        Me.txtSend1 = New System.Windows.Forms.TextBox
        Me.btnSend1 = New System.Windows.Forms.Button
        Me.R2CommandBox = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnConfigJoystick = New System.Windows.Forms.Button
        Me.chkEnableJoystick = New System.Windows.Forms.CheckBox
        Me.chkJoin = New System.Windows.Forms.CheckBox
        Me.chkR2S1Mute = New System.Windows.Forms.CheckBox
        Me.btnR2S3Plus = New System.Windows.Forms.Button
        Me.btnR2S2Plus = New System.Windows.Forms.Button
        Me.btnR2S1Plus = New System.Windows.Forms.Button
        Me.btnR2S3PlusPlus = New System.Windows.Forms.Button
        Me.btnR2S2PlusPlus = New System.Windows.Forms.Button
        Me.btnR2S1PlusPlus = New System.Windows.Forms.Button
        Me.txtR2S3Value = New System.Windows.Forms.TextBox
        Me.txtR2S2Value = New System.Windows.Forms.TextBox
        Me.txtR2S1Value = New System.Windows.Forms.TextBox
        Me.btnR2S3MinusMinus = New System.Windows.Forms.Button
        Me.btnR2S2MinusMinus = New System.Windows.Forms.Button
        Me.btnR2S1MinusMinus = New System.Windows.Forms.Button
        Me.btnR2S3Stop = New System.Windows.Forms.Button
        Me.btnR2S2Stop = New System.Windows.Forms.Button
        Me.btnR2S3Minus = New System.Windows.Forms.Button
        Me.btnR2S1Stop = New System.Windows.Forms.Button
        Me.btnR2S2Minus = New System.Windows.Forms.Button
        Me.trkR2S3 = New System.Windows.Forms.TrackBar
        Me.btnR2S1Minus = New System.Windows.Forms.Button
        Me.trkR2S2 = New System.Windows.Forms.TrackBar
        Me.trkR2S1 = New System.Windows.Forms.TrackBar
        Me.ChartBox = New System.Windows.Forms.GroupBox
        Me.pnlR2FeederContainer = New System.Windows.Forms.Panel
        Me.chartFeeder = New PrilaTro.ChartHelpers.ChartFeeder
        Me.pnlR2ChartContainer = New System.Windows.Forms.Panel
        Me.chartDevice = New AxSTRIPLib.AxStrip
        Me.TabConsole = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txtTime = New System.Windows.Forms.TextBox
        Me.btnGetTime = New System.Windows.Forms.Button
        Me.btnSetTime = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btnUpdateFirmware = New System.Windows.Forms.Button
        Me.btnUpdateFirmwareUSB = New System.Windows.Forms.Button
        Me.btnUpdateScript = New System.Windows.Forms.Button
        Me.btnUpdateControllerLogic = New System.Windows.Forms.Button
        Me.btnUpdatePowerLogic = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TxData1 = New System.Windows.Forms.TextBox
        Me.SendButton1 = New System.Windows.Forms.Button
        Me.SendButton2 = New System.Windows.Forms.Button
        Me.SendButton3 = New System.Windows.Forms.Button
        Me.SendButton4 = New System.Windows.Forms.Button
        Me.SendButton5 = New System.Windows.Forms.Button
        Me.SendButton6 = New System.Windows.Forms.Button
        Me.SendButton7 = New System.Windows.Forms.Button
        Me.TxData2 = New System.Windows.Forms.TextBox
        Me.SendButton9 = New System.Windows.Forms.Button
        Me.SendButton8 = New System.Windows.Forms.Button
        Me.TxData3 = New System.Windows.Forms.TextBox
        Me.btnClearRx = New System.Windows.Forms.Button
        Me.StopButton = New System.Windows.Forms.Button
        Me.SendButton10 = New System.Windows.Forms.Button
        Me.TxData10 = New System.Windows.Forms.TextBox
        Me.TxData4 = New System.Windows.Forms.TextBox
        Me.TxData8 = New System.Windows.Forms.TextBox
        Me.TxData5 = New System.Windows.Forms.TextBox
        Me.TxData9 = New System.Windows.Forms.TextBox
        Me.TxData6 = New System.Windows.Forms.TextBox
        Me.TxData7 = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.LogViewer1 = New PrilaTro.TreeDesigner.UserControls.LogViewerControl
        Me.tpDiagnostics = New System.Windows.Forms.TabPage
        Me.diagnosticsControl = New PrilaTro.DiagnosticsControl
        Me.tpSyntax = New System.Windows.Forms.TabPage
        Me.syntaxEditor = New Evrelio.MicroBasic.Editor
        Me.tpSdCard = New System.Windows.Forms.TabPage
        Me.fileViewer = New PrilaTro.TreeDesigner.SDCardFileViewer
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TrackBar5 = New System.Windows.Forms.TrackBar
        Me.TrackBar4 = New System.Windows.Forms.TrackBar
        Me.RadioButton37 = New System.Windows.Forms.RadioButton
        Me.RadioButton38 = New System.Windows.Forms.RadioButton
        Me.RadioButton39 = New System.Windows.Forms.RadioButton
        Me.RadioButton40 = New System.Windows.Forms.RadioButton
        Me.RadioButton41 = New System.Windows.Forms.RadioButton
        Me.RadioButton42 = New System.Windows.Forms.RadioButton
        Me.RadioButton43 = New System.Windows.Forms.RadioButton
        Me.RadioButton44 = New System.Windows.Forms.RadioButton
        Me.RadioButton22 = New System.Windows.Forms.RadioButton
        Me.RadioButton21 = New System.Windows.Forms.RadioButton
        Me.RadioButton20 = New System.Windows.Forms.RadioButton
        Me.RadioButton19 = New System.Windows.Forms.RadioButton
        Me.RadioButton18 = New System.Windows.Forms.RadioButton
        Me.RadioButton17 = New System.Windows.Forms.RadioButton
        Me.RadioButton16 = New System.Windows.Forms.RadioButton
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton28 = New System.Windows.Forms.RadioButton
        Me.RadioButton29 = New System.Windows.Forms.RadioButton
        Me.RadioButton30 = New System.Windows.Forms.RadioButton
        Me.RadioButton31 = New System.Windows.Forms.RadioButton
        Me.RadioButton32 = New System.Windows.Forms.RadioButton
        Me.RadioButton33 = New System.Windows.Forms.RadioButton
        Me.RadioButton48 = New System.Windows.Forms.RadioButton
        Me.RadioButton49 = New System.Windows.Forms.RadioButton
        Me.RadioButton50 = New System.Windows.Forms.RadioButton
        Me.RadioButton51 = New System.Windows.Forms.RadioButton
        Me.RadioButton52 = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Button24 = New System.Windows.Forms.Button
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button27 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Button31 = New System.Windows.Forms.Button
        Me.Button32 = New System.Windows.Forms.Button
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Button33 = New System.Windows.Forms.Button
        Me.Button34 = New System.Windows.Forms.Button
        Me.Button35 = New System.Windows.Forms.Button
        Me.TrackBar3 = New System.Windows.Forms.TrackBar
        Me.TrackBar6 = New System.Windows.Forms.TrackBar
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Button36 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.Button39 = New System.Windows.Forms.Button
        Me.Button40 = New System.Windows.Forms.Button
        Me.Button41 = New System.Windows.Forms.Button
        Me.Button42 = New System.Windows.Forms.Button
        Me.Button43 = New System.Windows.Forms.Button
        Me.Button44 = New System.Windows.Forms.Button
        Me.Button45 = New System.Windows.Forms.Button
        Me.Button46 = New System.Windows.Forms.Button
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox46 = New System.Windows.Forms.TextBox
        Me.TextBox47 = New System.Windows.Forms.TextBox
        Me.TextBox48 = New System.Windows.Forms.TextBox
        Me.TextBox49 = New System.Windows.Forms.TextBox
        Me.TextBox50 = New System.Windows.Forms.TextBox
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.TextBox52 = New System.Windows.Forms.TextBox
        Me.TextBox53 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TextBox56 = New System.Windows.Forms.TextBox
        Me.TextBox57 = New System.Windows.Forms.TextBox
        Me.TextBox58 = New System.Windows.Forms.TextBox
        Me.TextBox59 = New System.Windows.Forms.TextBox
        Me.TextBox60 = New System.Windows.Forms.TextBox
        Me.TextBox61 = New System.Windows.Forms.TextBox
        Me.TextBox62 = New System.Windows.Forms.TextBox
        Me.TextBox63 = New System.Windows.Forms.TextBox
        Me.TextBox64 = New System.Windows.Forms.TextBox
        Me.TextBox65 = New System.Windows.Forms.TextBox
        Me.ComboBox17 = New System.Windows.Forms.ComboBox
        Me.ComboBox18 = New System.Windows.Forms.ComboBox
        Me.ComboBox19 = New System.Windows.Forms.ComboBox
        Me.ComboBox20 = New System.Windows.Forms.ComboBox
        Me.ComboBox21 = New System.Windows.Forms.ComboBox
        Me.ComboBox22 = New System.Windows.Forms.ComboBox
        Me.ComboBox23 = New System.Windows.Forms.ComboBox
        Me.ComboBox24 = New System.Windows.Forms.ComboBox
        Me.RadioButton53 = New System.Windows.Forms.RadioButton
        Me.RadioButton54 = New System.Windows.Forms.RadioButton
        Me.RadioButton55 = New System.Windows.Forms.RadioButton
        Me.RadioButton56 = New System.Windows.Forms.RadioButton
        Me.RadioButton57 = New System.Windows.Forms.RadioButton
        Me.RadioButton58 = New System.Windows.Forms.RadioButton
        Me.RadioButton59 = New System.Windows.Forms.RadioButton
        Me.RadioButton60 = New System.Windows.Forms.RadioButton
        Me.RadioButton61 = New System.Windows.Forms.RadioButton
        Me.RadioButton84 = New System.Windows.Forms.RadioButton
        Me.RadioButton85 = New System.Windows.Forms.RadioButton
        Me.RadioButton86 = New System.Windows.Forms.RadioButton
        Me.RadioButton87 = New System.Windows.Forms.RadioButton
        Me.RadioButton88 = New System.Windows.Forms.RadioButton
        Me.RadioButton89 = New System.Windows.Forms.RadioButton
        Me.RadioButton90 = New System.Windows.Forms.RadioButton
        Me.RadioButton91 = New System.Windows.Forms.RadioButton
        Me.Button47 = New System.Windows.Forms.Button
        Me.Button48 = New System.Windows.Forms.Button
        Me.Button49 = New System.Windows.Forms.Button
        Me.Button50 = New System.Windows.Forms.Button
        Me.Button51 = New System.Windows.Forms.Button
        Me.Button52 = New System.Windows.Forms.Button
        Me.Button53 = New System.Windows.Forms.Button
        Me.TextBox66 = New System.Windows.Forms.TextBox
        Me.Button54 = New System.Windows.Forms.Button
        Me.Button55 = New System.Windows.Forms.Button
        Me.TextBox67 = New System.Windows.Forms.TextBox
        Me.Button56 = New System.Windows.Forms.Button
        Me.Button57 = New System.Windows.Forms.Button
        Me.Button58 = New System.Windows.Forms.Button
        Me.TrackBar7 = New System.Windows.Forms.TrackBar
        Me.TrackBar8 = New System.Windows.Forms.TrackBar
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.TextBox94 = New System.Windows.Forms.TextBox
        Me.TextBox95 = New System.Windows.Forms.TextBox
        Me.TextBox96 = New System.Windows.Forms.TextBox
        Me.TextBox97 = New System.Windows.Forms.TextBox
        Me.TextBox98 = New System.Windows.Forms.TextBox
        Me.TextBox99 = New System.Windows.Forms.TextBox
        Me.dlgLoadProfile = New System.Windows.Forms.OpenFileDialog
        Me.dlgSaveProfile = New System.Windows.Forms.SaveFileDialog
        Me.chkWorkOffline = New System.Windows.Forms.CheckBox
        Me.ddlPowerBoard = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.timerCheckController = New System.Windows.Forms.Timer(Me.components)
        Me.workerSaveToController = New System.ComponentModel.BackgroundWorker
        Me.timerCheckDataStream = New System.Windows.Forms.Timer(Me.components)
        Me.timerMotorCommand = New System.Windows.Forms.Timer(Me.components)
        Me.timerDInOut = New System.Windows.Forms.Timer(Me.components)
        Me.ilStop = New System.Windows.Forms.ImageList(Me.components)
        Me.stripStatus = New System.Windows.Forms.StatusStrip
        Me.lblPortsList = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblPortStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblFID = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblDeviceStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.workerLoadFromController = New System.ComponentModel.BackgroundWorker
        Me.lblApplicationTitle = New System.Windows.Forms.Label
        Me.lblRevision = New System.Windows.Forms.Label
        Me.btnViewPinout = New System.Windows.Forms.Button
        Me.workerDownloadCode = New System.ComponentModel.BackgroundWorker
        Me.timerChangeList = New System.Windows.Forms.Timer(Me.components)
        Me.timerRevision = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRun = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.ddlComPort = New System.Windows.Forms.ComboBox
        Me.btnRestart = New System.Windows.Forms.Button
        Me.btnEmergencyStop = New System.Windows.Forms.Button
        Me.LogoBox = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button
        Me.timerUpdateLog = New System.Windows.Forms.Timer(Me.components)
        Me.AxStrip1 = New AxSTRIPLib.AxStrip
        Me.AxStrip3 = New AxSTRIPLib.AxStrip
        Me.device = New PrilaTro.DeviceHelpers.RoboRunDevice(Me.components)
        CType(Me.treeControlBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.TabConfig.SuspendLayout()
        CType(Me.picExpandAll2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExpandAll1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCollapseAll2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCollapseAll1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.treePowerBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRun.SuspendLayout()
        Me.pnlInputOutput.SuspendLayout()
        Me.grpMotorStatus.SuspendLayout()
        Me.pnlMotor3.SuspendLayout()
        Me.pnlMotor2.SuspendLayout()
        Me.pnlMotor1.SuspendLayout()
        Me.RCB200DOutputs.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.RCB200AInputs.SuspendLayout()
        Me.RCB200DInputs.SuspendLayout()
        Me.PulseBoxR2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.R2CommandBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.trkR2S3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkR2S2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkR2S1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChartBox.SuspendLayout()
        Me.pnlR2FeederContainer.SuspendLayout()
        Me.pnlR2ChartContainer.SuspendLayout()
        CType(Me.chartDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabConsole.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tpDiagnostics.SuspendLayout()
        Me.tpSyntax.SuspendLayout()
        Me.tpSdCard.SuspendLayout()
        CType(Me.TrackBar5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stripStatus.SuspendLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxStrip3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeControlBoard
        '
        Me.treeControlBoard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.treeControlBoard.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.treeControlBoard.ContentPanel.Location = New System.Drawing.Point(2, 2)
        Me.treeControlBoard.ContentPanel.Name = ""
        Me.treeControlBoard.ContentPanel.Size = New System.Drawing.Size(356, 636)
        Me.treeControlBoard.ContentPanel.TabIndex = 3
        Me.treeControlBoard.ContentPanel.TabStop = False
        Me.treeControlBoard.Cursor = System.Windows.Forms.Cursors.Default
        _borderCornerShape1.BottomLeft = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape1.BottomRight = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape1.TopLeft = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape1.TopRight = LidorSystems.IntegralUI.Style.CornerShape.Square
        _treeViewFormatStyle1.BorderCornerShape = _borderCornerShape1
        _treeViewFormatStyle1.LineStyle = LidorSystems.IntegralUI.Style.LineStyle.Dotted
        Me.treeControlBoard.FormatStyle = _treeViewFormatStyle1
        _listItemColorStyle1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.treeControlBoard.HoverNodeStyle = _listItemColorStyle1
        Me.treeControlBoard.ItemHighlightType = LidorSystems.IntegralUI.Lists.ListItemHighlightType.DisabledHighlightText
        Me.treeControlBoard.Location = New System.Drawing.Point(29, 38)
        Me.treeControlBoard.Name = "treeControlBoard"
        _borderCornerShape2.BottomLeft = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape2.BottomRight = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape2.TopLeft = LidorSystems.IntegralUI.Style.CornerShape.Square
        _borderCornerShape2.TopRight = LidorSystems.IntegralUI.Style.CornerShape.Square
        _listItemFormatStyle1.BorderCornerShape = _borderCornerShape2
        Me.treeControlBoard.NodeFormatStyle = _listItemFormatStyle1
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()

    End Sub

End Class
