<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiagnosticsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiagnosticsControl))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSpeed1 = New System.Windows.Forms.RadioButton()
        Me.radSpeed5 = New System.Windows.Forms.RadioButton()
        Me.radSpeed2 = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radChannel1 = New System.Windows.Forms.RadioButton()
        Me.radChannel2 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.diagFeeder = New PrilaTro.ChartHelpers.ChartFeeder()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chartDevice = New AxSTRIPLib.AxStrip()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkR2S1Mute = New System.Windows.Forms.CheckBox()
        Me.btnR2S1Plus = New System.Windows.Forms.Button()
        Me.btnR2S1PlusPlus = New System.Windows.Forms.Button()
        Me.txtR2S1Value = New System.Windows.Forms.TextBox()
        Me.btnR2S1MinusMinus = New System.Windows.Forms.Button()
        Me.btnR2S1Stop = New System.Windows.Forms.Button()
        Me.btnR2S1Minus = New System.Windows.Forms.Button()
        Me.trkR2S1 = New System.Windows.Forms.TrackBar()
        Me.timerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TxData1 = New System.Windows.Forms.TextBox()
        Me.SendButton1 = New System.Windows.Forms.Button()
        Me.SendButton2 = New System.Windows.Forms.Button()
        Me.SendButton3 = New System.Windows.Forms.Button()
        Me.TxData2 = New System.Windows.Forms.TextBox()
        Me.TxData3 = New System.Windows.Forms.TextBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.btnResetLinearityCorrection = New System.Windows.Forms.Button()
        Me.btnLinearityCorrection = New System.Windows.Forms.Button()
        Me.btnTune = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.LogViewer1 = New PrilaTro.TreeDesigner.UserControls.LogViewerControl()
        Me.timerMotorCommand = New System.Windows.Forms.Timer(Me.components)
        Me.timerCheckLinearity = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.chartDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.trkR2S1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox1.Location = New System.Drawing.Point(17, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 68)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radSpeed1)
        Me.Panel2.Controls.Add(Me.radSpeed5)
        Me.Panel2.Controls.Add(Me.radSpeed2)
        Me.Panel2.Location = New System.Drawing.Point(87, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(271, 22)
        Me.Panel2.TabIndex = 3
        '
        'radSpeed1
        '
        Me.radSpeed1.AutoSize = True
        Me.radSpeed1.Checked = True
        Me.radSpeed1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radSpeed1.Location = New System.Drawing.Point(3, 3)
        Me.radSpeed1.Name = "radSpeed1"
        Me.radSpeed1.Size = New System.Drawing.Size(47, 17)
        Me.radSpeed1.TabIndex = 0
        Me.radSpeed1.TabStop = True
        Me.radSpeed1.Text = "1 ms"
        Me.radSpeed1.UseVisualStyleBackColor = True
        '
        'radSpeed5
        '
        Me.radSpeed5.AutoSize = True
        Me.radSpeed5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radSpeed5.Location = New System.Drawing.Point(219, 3)
        Me.radSpeed5.Name = "radSpeed5"
        Me.radSpeed5.Size = New System.Drawing.Size(47, 17)
        Me.radSpeed5.TabIndex = 2
        Me.radSpeed5.Text = "5 ms"
        Me.radSpeed5.UseVisualStyleBackColor = True
        '
        'radSpeed2
        '
        Me.radSpeed2.AutoSize = True
        Me.radSpeed2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radSpeed2.Location = New System.Drawing.Point(111, 3)
        Me.radSpeed2.Name = "radSpeed2"
        Me.radSpeed2.Size = New System.Drawing.Size(47, 17)
        Me.radSpeed2.TabIndex = 1
        Me.radSpeed2.Text = "2 ms"
        Me.radSpeed2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radChannel1)
        Me.Panel1.Controls.Add(Me.radChannel2)
        Me.Panel1.Location = New System.Drawing.Point(87, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(271, 22)
        Me.Panel1.TabIndex = 1
        '
        'radChannel1
        '
        Me.radChannel1.AutoSize = True
        Me.radChannel1.Checked = True
        Me.radChannel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radChannel1.Location = New System.Drawing.Point(3, 3)
        Me.radChannel1.Name = "radChannel1"
        Me.radChannel1.Size = New System.Drawing.Size(73, 17)
        Me.radChannel1.TabIndex = 0
        Me.radChannel1.TabStop = True
        Me.radChannel1.Text = "Channel 1"
        Me.radChannel1.UseVisualStyleBackColor = True
        '
        'radChannel2
        '
        Me.radChannel2.AutoSize = True
        Me.radChannel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radChannel2.Location = New System.Drawing.Point(111, 3)
        Me.radChannel2.Name = "radChannel2"
        Me.radChannel2.Size = New System.Drawing.Size(73, 17)
        Me.radChannel2.TabIndex = 1
        Me.radChannel2.Text = "Channel 2"
        Me.radChannel2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Refresh Rate:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(38, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Target:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.diagFeeder)
        Me.GroupBox2.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox2.Location = New System.Drawing.Point(17, 93)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(364, 307)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Plot"
        '
        'diagFeeder
        '
        Me.diagFeeder.ActiveChannels = CType(resources.GetObject("diagFeeder.ActiveChannels"), System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of Integer, Integer)))
        Me.diagFeeder.BackColor = System.Drawing.Color.White
        Me.diagFeeder.CommandPrefix = ""
        Me.diagFeeder.CommandSuffix = ""
        Me.diagFeeder.ConfigType = PrilaTro.ChartHelpers.ChartConfigType.Run
        Me.diagFeeder.CustomDeltaX = 0.0R
        Me.diagFeeder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.diagFeeder.IsRecording = False
        Me.diagFeeder.Location = New System.Drawing.Point(8, 12)
        Me.diagFeeder.Name = "diagFeeder"
        Me.diagFeeder.OffChannels = CType(resources.GetObject("diagFeeder.OffChannels"), System.Collections.Generic.List(Of Integer))
        Me.diagFeeder.OnChannels = CType(resources.GetObject("diagFeeder.OnChannels"), System.Collections.Generic.List(Of Integer))
        Me.diagFeeder.SelectedIndecis = CType(resources.GetObject("diagFeeder.SelectedIndecis"), System.Collections.Generic.List(Of Integer))
        Me.diagFeeder.ShowAnalogInputs = False
        Me.diagFeeder.ShowBMS = False
        Me.diagFeeder.ShowCube = False
        Me.diagFeeder.ShowDigitalInputs = False
        Me.diagFeeder.ShowDigitalOutputs = False
        Me.diagFeeder.ShowFaultFlag = False
        Me.diagFeeder.ShowGyroscope = False
        Me.diagFeeder.ShowMotorStatusFlag = False
        Me.diagFeeder.ShowPosition = False
        Me.diagFeeder.ShowPulseInputs = False
        Me.diagFeeder.ShowQuaternion = False
        Me.diagFeeder.ShowSensors = False
        Me.diagFeeder.ShowStatusFlag = False
        Me.diagFeeder.Size = New System.Drawing.Size(349, 289)
        Me.diagFeeder.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chartDevice)
        Me.GroupBox3.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox3.Location = New System.Drawing.Point(387, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(601, 381)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Chart"
        '
        'chartDevice
        '
        Me.chartDevice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chartDevice.Location = New System.Drawing.Point(7, 19)
        Me.chartDevice.Name = "chartDevice"
        Me.chartDevice.OcxState = CType(resources.GetObject("chartDevice.OcxState"), System.Windows.Forms.AxHost.State)
        Me.chartDevice.Size = New System.Drawing.Size(588, 355)
        Me.chartDevice.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkR2S1Mute)
        Me.GroupBox4.Controls.Add(Me.btnR2S1Plus)
        Me.GroupBox4.Controls.Add(Me.btnR2S1PlusPlus)
        Me.GroupBox4.Controls.Add(Me.txtR2S1Value)
        Me.GroupBox4.Controls.Add(Me.btnR2S1MinusMinus)
        Me.GroupBox4.Controls.Add(Me.btnR2S1Stop)
        Me.GroupBox4.Controls.Add(Me.btnR2S1Minus)
        Me.GroupBox4.Controls.Add(Me.trkR2S1)
        Me.GroupBox4.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox4.Location = New System.Drawing.Point(17, 406)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(971, 64)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Command"
        '
        'chkR2S1Mute
        '
        Me.chkR2S1Mute.AutoSize = True
        Me.chkR2S1Mute.ForeColor = System.Drawing.Color.Black
        Me.chkR2S1Mute.Location = New System.Drawing.Point(8, 25)
        Me.chkR2S1Mute.Name = "chkR2S1Mute"
        Me.chkR2S1Mute.Size = New System.Drawing.Size(50, 17)
        Me.chkR2S1Mute.TabIndex = 0
        Me.chkR2S1Mute.Text = "Mute"
        Me.chkR2S1Mute.UseVisualStyleBackColor = True
        '
        'btnR2S1Plus
        '
        Me.btnR2S1Plus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S1Plus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1Plus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Plus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Plus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1Plus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnR2S1Plus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1Plus.Location = New System.Drawing.Point(837, 22)
        Me.btnR2S1Plus.Name = "btnR2S1Plus"
        Me.btnR2S1Plus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1Plus.TabIndex = 5
        Me.btnR2S1Plus.Text = "+"
        Me.btnR2S1Plus.UseVisualStyleBackColor = True
        '
        'btnR2S1PlusPlus
        '
        Me.btnR2S1PlusPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S1PlusPlus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1PlusPlus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1PlusPlus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1PlusPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1PlusPlus.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.btnR2S1PlusPlus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1PlusPlus.Location = New System.Drawing.Point(868, 22)
        Me.btnR2S1PlusPlus.Name = "btnR2S1PlusPlus"
        Me.btnR2S1PlusPlus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1PlusPlus.TabIndex = 6
        Me.btnR2S1PlusPlus.Text = "++"
        Me.btnR2S1PlusPlus.UseVisualStyleBackColor = True
        '
        'txtR2S1Value
        '
        Me.txtR2S1Value.ForeColor = System.Drawing.Color.Black
        Me.txtR2S1Value.Location = New System.Drawing.Point(68, 23)
        Me.txtR2S1Value.Name = "txtR2S1Value"
        Me.txtR2S1Value.Size = New System.Drawing.Size(43, 20)
        Me.txtR2S1Value.TabIndex = 1
        '
        'btnR2S1MinusMinus
        '
        Me.btnR2S1MinusMinus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1MinusMinus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1MinusMinus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1MinusMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1MinusMinus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1MinusMinus.Location = New System.Drawing.Point(117, 22)
        Me.btnR2S1MinusMinus.Name = "btnR2S1MinusMinus"
        Me.btnR2S1MinusMinus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1MinusMinus.TabIndex = 2
        Me.btnR2S1MinusMinus.Text = "- -"
        Me.btnR2S1MinusMinus.UseVisualStyleBackColor = True
        '
        'btnR2S1Stop
        '
        Me.btnR2S1Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S1Stop.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1Stop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Stop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Stop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1Stop.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1Stop.Location = New System.Drawing.Point(904, 22)
        Me.btnR2S1Stop.Name = "btnR2S1Stop"
        Me.btnR2S1Stop.Size = New System.Drawing.Size(61, 22)
        Me.btnR2S1Stop.TabIndex = 7
        Me.btnR2S1Stop.Text = "Stop"
        Me.btnR2S1Stop.UseVisualStyleBackColor = True
        '
        'btnR2S1Minus
        '
        Me.btnR2S1Minus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1Minus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Minus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Minus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1Minus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1Minus.Location = New System.Drawing.Point(148, 22)
        Me.btnR2S1Minus.Name = "btnR2S1Minus"
        Me.btnR2S1Minus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1Minus.TabIndex = 3
        Me.btnR2S1Minus.Text = "-"
        Me.btnR2S1Minus.UseVisualStyleBackColor = True
        '
        'trkR2S1
        '
        Me.trkR2S1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkR2S1.AutoSize = False
        Me.trkR2S1.LargeChange = 10
        Me.trkR2S1.Location = New System.Drawing.Point(184, 22)
        Me.trkR2S1.Maximum = 1000
        Me.trkR2S1.Name = "trkR2S1"
        Me.trkR2S1.Size = New System.Drawing.Size(647, 22)
        Me.trkR2S1.TabIndex = 4
        Me.trkR2S1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'timerUpdate
        '
        Me.timerUpdate.Enabled = True
        Me.timerUpdate.Interval = 200
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.TxData1)
        Me.GroupBox5.Controls.Add(Me.SendButton1)
        Me.GroupBox5.Controls.Add(Me.SendButton2)
        Me.GroupBox5.Controls.Add(Me.SendButton3)
        Me.GroupBox5.Controls.Add(Me.TxData2)
        Me.GroupBox5.Controls.Add(Me.TxData3)
        Me.GroupBox5.Controls.Add(Me.btnClear)
        Me.GroupBox5.Controls.Add(Me.StopButton)
        Me.GroupBox5.Controls.Add(Me.btnResetLinearityCorrection)
        Me.GroupBox5.Controls.Add(Me.btnLinearityCorrection)
        Me.GroupBox5.Controls.Add(Me.btnTune)
        Me.GroupBox5.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox5.Location = New System.Drawing.Point(17, 476)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(364, 192)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Configure"
        '
        'TxData1
        '
        Me.TxData1.AcceptsReturn = True
        Me.TxData1.ForeColor = System.Drawing.Color.Black
        Me.TxData1.Location = New System.Drawing.Point(8, 77)
        Me.TxData1.Name = "TxData1"
        Me.TxData1.Size = New System.Drawing.Size(293, 20)
        Me.TxData1.TabIndex = 3
        '
        'SendButton1
        '
        Me.SendButton1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton1.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton1.ForeColor = System.Drawing.Color.Black
        Me.SendButton1.Location = New System.Drawing.Point(307, 77)
        Me.SendButton1.Name = "SendButton1"
        Me.SendButton1.Size = New System.Drawing.Size(50, 21)
        Me.SendButton1.TabIndex = 4
        Me.SendButton1.Text = "Send"
        Me.SendButton1.UseVisualStyleBackColor = True
        '
        'SendButton2
        '
        Me.SendButton2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton2.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton2.ForeColor = System.Drawing.Color.Black
        Me.SendButton2.Location = New System.Drawing.Point(307, 104)
        Me.SendButton2.Name = "SendButton2"
        Me.SendButton2.Size = New System.Drawing.Size(50, 21)
        Me.SendButton2.TabIndex = 6
        Me.SendButton2.Text = "Send"
        Me.SendButton2.UseVisualStyleBackColor = True
        '
        'SendButton3
        '
        Me.SendButton3.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton3.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton3.ForeColor = System.Drawing.Color.Black
        Me.SendButton3.Location = New System.Drawing.Point(307, 131)
        Me.SendButton3.Name = "SendButton3"
        Me.SendButton3.Size = New System.Drawing.Size(50, 21)
        Me.SendButton3.TabIndex = 8
        Me.SendButton3.Text = "Send"
        Me.SendButton3.UseVisualStyleBackColor = True
        '
        'TxData2
        '
        Me.TxData2.AcceptsReturn = True
        Me.TxData2.ForeColor = System.Drawing.Color.Black
        Me.TxData2.Location = New System.Drawing.Point(8, 104)
        Me.TxData2.Name = "TxData2"
        Me.TxData2.Size = New System.Drawing.Size(293, 20)
        Me.TxData2.TabIndex = 5
        '
        'TxData3
        '
        Me.TxData3.AcceptsReturn = True
        Me.TxData3.ForeColor = System.Drawing.Color.Black
        Me.TxData3.Location = New System.Drawing.Point(8, 131)
        Me.TxData3.Name = "TxData3"
        Me.TxData3.Size = New System.Drawing.Size(293, 20)
        Me.TxData3.TabIndex = 7
        '
        'btnClear
        '
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClear.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.Location = New System.Drawing.Point(8, 158)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(50, 23)
        Me.btnClear.TabIndex = 9
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.StopButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StopButton.ForeColor = System.Drawing.Color.Black
        Me.StopButton.Location = New System.Drawing.Point(307, 158)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(50, 23)
        Me.StopButton.TabIndex = 10
        Me.StopButton.Text = "Stop"
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'btnResetLinearityCorrection
        '
        Me.btnResetLinearityCorrection.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnResetLinearityCorrection.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnResetLinearityCorrection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnResetLinearityCorrection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnResetLinearityCorrection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetLinearityCorrection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnResetLinearityCorrection.Location = New System.Drawing.Point(186, 48)
        Me.btnResetLinearityCorrection.Name = "btnResetLinearityCorrection"
        Me.btnResetLinearityCorrection.Size = New System.Drawing.Size(171, 23)
        Me.btnResetLinearityCorrection.TabIndex = 2
        Me.btnResetLinearityCorrection.Text = "Reset Linearity Correction"
        Me.btnResetLinearityCorrection.UseVisualStyleBackColor = True
        '
        'btnLinearityCorrection
        '
        Me.btnLinearityCorrection.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnLinearityCorrection.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLinearityCorrection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLinearityCorrection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLinearityCorrection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLinearityCorrection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnLinearityCorrection.Location = New System.Drawing.Point(8, 48)
        Me.btnLinearityCorrection.Name = "btnLinearityCorrection"
        Me.btnLinearityCorrection.Size = New System.Drawing.Size(171, 23)
        Me.btnLinearityCorrection.TabIndex = 1
        Me.btnLinearityCorrection.Text = "Sensor Linearity Correction"
        Me.btnLinearityCorrection.UseVisualStyleBackColor = True
        '
        'btnTune
        '
        Me.btnTune.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnTune.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnTune.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnTune.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnTune.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTune.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnTune.Location = New System.Drawing.Point(8, 19)
        Me.btnTune.Name = "btnTune"
        Me.btnTune.Size = New System.Drawing.Size(349, 23)
        Me.btnTune.TabIndex = 0
        Me.btnTune.Text = "Motor/Sensor Setup"
        Me.btnTune.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.LogViewer1)
        Me.GroupBox6.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox6.Location = New System.Drawing.Point(387, 476)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(601, 192)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Diagnostics Log"
        '
        'LogViewer1
        '
        Me.LogViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogViewer1.BackColor = System.Drawing.SystemColors.Window
        Me.LogViewer1.ForeColor = System.Drawing.Color.Black
        Me.LogViewer1.Location = New System.Drawing.Point(9, 19)
        Me.LogViewer1.Name = "LogViewer1"
        Me.LogViewer1.Size = New System.Drawing.Size(582, 161)
        Me.LogViewer1.TabIndex = 0
        '
        'timerMotorCommand
        '
        Me.timerMotorCommand.Enabled = True
        '
        'timerCheckLinearity
        '
        Me.timerCheckLinearity.Enabled = True
        Me.timerCheckLinearity.Interval = 200
        '
        'DiagnosticsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DiagnosticsControl"
        Me.Size = New System.Drawing.Size(1010, 682)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.chartDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.trkR2S1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radChannel2 As System.Windows.Forms.RadioButton
    Friend WithEvents radChannel1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents diagFeeder As PrilaTro.ChartHelpers.ChartFeeder
    Friend WithEvents chartDevice As AxSTRIPLib.AxStrip
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkR2S1Mute As System.Windows.Forms.CheckBox
    Friend WithEvents btnR2S1Plus As System.Windows.Forms.Button
    Friend WithEvents btnR2S1PlusPlus As System.Windows.Forms.Button
    Friend WithEvents txtR2S1Value As System.Windows.Forms.TextBox
    Friend WithEvents btnR2S1MinusMinus As System.Windows.Forms.Button
    Friend WithEvents btnR2S1Stop As System.Windows.Forms.Button
    Friend WithEvents btnR2S1Minus As System.Windows.Forms.Button
    Friend WithEvents trkR2S1 As System.Windows.Forms.TrackBar
    Friend WithEvents timerUpdate As System.Windows.Forms.Timer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents LogViewer1 As PrilaTro.TreeDesigner.UserControls.LogViewerControl
    Friend WithEvents btnTune As System.Windows.Forms.Button
    Friend WithEvents timerMotorCommand As System.Windows.Forms.Timer
    Friend WithEvents TxData1 As System.Windows.Forms.TextBox
    Friend WithEvents SendButton1 As System.Windows.Forms.Button
    Friend WithEvents SendButton2 As System.Windows.Forms.Button
    Friend WithEvents SendButton3 As System.Windows.Forms.Button
    Friend WithEvents TxData2 As System.Windows.Forms.TextBox
    Friend WithEvents TxData3 As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents btnLinearityCorrection As System.Windows.Forms.Button
    Friend WithEvents timerCheckLinearity As System.Windows.Forms.Timer
    Friend WithEvents btnResetLinearityCorrection As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSpeed1 As System.Windows.Forms.RadioButton
    Friend WithEvents radSpeed5 As System.Windows.Forms.RadioButton
    Friend WithEvents radSpeed2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
