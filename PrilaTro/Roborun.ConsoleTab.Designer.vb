Partial Class Roborun
    Inherits System.Windows.Forms.Form
    Implements TreeHelpers.Controls.IRangeEditorSupport

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Roborun))
        Me.chartFeeder.ActiveChannels = CType(resources.GetObject("chartFeeder.ActiveChannels"), System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of Integer, Integer)))
        Me.chartFeeder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chartFeeder.BackColor = System.Drawing.Color.White
        Me.chartFeeder.CommandPrefix = ""
        Me.chartFeeder.CommandSuffix = ""
        Me.chartFeeder.ConfigType = PrilaTro.ChartHelpers.ChartConfigType.Controller
        Me.chartFeeder.CustomDeltaX = 0.0R
        Me.chartFeeder.ForeColor = System.Drawing.Color.Black
        Me.chartFeeder.IsRecording = True
        Me.chartFeeder.Location = New System.Drawing.Point(3, -3)
        Me.chartFeeder.Name = "chartFeeder"
        Me.chartFeeder.OffChannels = CType(resources.GetObject("chartFeeder.OffChannels"), System.Collections.Generic.List(Of Integer))
        Me.chartFeeder.OnChannels = CType(resources.GetObject("chartFeeder.OnChannels"), System.Collections.Generic.List(Of Integer))
        Me.chartFeeder.SelectedIndecis = CType(resources.GetObject("chartFeeder.SelectedIndecis"), System.Collections.Generic.List(Of Integer))
        Me.chartFeeder.ShowAnalogInputs = True
        Me.chartFeeder.ShowBMS = False
        Me.chartFeeder.ShowCube = False
        Me.chartFeeder.ShowDigitalInputs = True
        Me.chartFeeder.ShowDigitalOutputs = True
        Me.chartFeeder.ShowFaultFlag = True
        Me.chartFeeder.ShowGyroscope = False
        Me.chartFeeder.ShowMotorStatusFlag = True
        Me.chartFeeder.ShowPosition = False
        Me.chartFeeder.ShowPulseInputs = True
        Me.chartFeeder.ShowQuaternion = False
        Me.chartFeeder.ShowSensors = False
        Me.chartFeeder.ShowStatusFlag = True
        Me.chartFeeder.Size = New System.Drawing.Size(349, 287)
        Me.chartFeeder.TabIndex = 0
        'pnlR2ChartContainer
        Me.pnlR2ChartContainer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlR2ChartContainer.Controls.Add(Me.chartDevice)
        Me.pnlR2ChartContainer.Location = New System.Drawing.Point(6, 11)
        Me.pnlR2ChartContainer.Name = "pnlR2ChartContainer"
        Me.pnlR2ChartContainer.Size = New System.Drawing.Size(616, 277)
        Me.pnlR2ChartContainer.TabIndex = 0
        'chartDevice
        Me.chartDevice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chartDevice.Location = New System.Drawing.Point(0, 0)
        Me.chartDevice.Name = "chartDevice"
        Me.chartDevice.OcxState = CType(resources.GetObject("chartDevice.OcxState"), System.Windows.Forms.AxHost.State)
        Me.chartDevice.Size = New System.Drawing.Size(616, 279)
        Me.chartDevice.TabIndex = 0
        'TabConsole
        Me.TabConsole.AutoScroll = True
        Me.TabConsole.BackColor = System.Drawing.Color.White
        Me.TabConsole.Controls.Add(Me.GroupBox8)
        Me.TabConsole.Controls.Add(Me.GroupBox7)
        Me.TabConsole.Controls.Add(Me.GroupBox6)
        Me.TabConsole.Controls.Add(Me.GroupBox5)
        Me.TabConsole.Location = New System.Drawing.Point(4, 22)
        Me.TabConsole.Name = "TabConsole"
        Me.TabConsole.Size = New System.Drawing.Size(1016, 709)
        Me.TabConsole.TabIndex = 3
        Me.TabConsole.Text = "Console"
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.txtTime)
        Me.GroupBox8.Controls.Add(Me.btnGetTime)
        Me.GroupBox8.Controls.Add(Me.btnSetTime)
        Me.GroupBox8.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox8.Location = New System.Drawing.Point(18, 350)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(284, 58)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Time"
        'txtTime
        Me.txtTime.ForeColor = System.Drawing.Color.Black
        Me.txtTime.Location = New System.Drawing.Point(6, 23)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.ReadOnly = True
        Me.txtTime.Size = New System.Drawing.Size(182, 20)
        Me.txtTime.TabIndex = 0
        'btnGetTime
        Me.btnGetTime.Enabled = False
        Me.btnGetTime.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnGetTime.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnGetTime.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnGetTime.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnGetTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetTime.ForeColor = System.Drawing.Color.Black
        Me.btnGetTime.Location = New System.Drawing.Point(194, 22)
        Me.btnGetTime.Name = "btnGetTime"
        Me.btnGetTime.Size = New System.Drawing.Size(39, 23)
        Me.btnGetTime.TabIndex = 1
        Me.btnGetTime.Text = "Get"
        Me.btnGetTime.UseVisualStyleBackColor = True
        'btnSetTime
        Me.btnSetTime.Enabled = False
        Me.btnSetTime.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSetTime.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSetTime.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSetTime.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSetTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetTime.ForeColor = System.Drawing.Color.Black
        Me.btnSetTime.Location = New System.Drawing.Point(237, 22)
        Me.btnSetTime.Name = "btnSetTime"
        Me.btnSetTime.Size = New System.Drawing.Size(39, 23)
        Me.btnSetTime.TabIndex = 2
        Me.btnSetTime.Text = "Set"
        Me.btnSetTime.UseVisualStyleBackColor = True
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.btnUpdateFirmware)
        Me.GroupBox7.Controls.Add(Me.btnUpdateFirmwareUSB)
        Me.GroupBox7.Controls.Add(Me.btnUpdateScript)
        Me.GroupBox7.Controls.Add(Me.btnUpdateControllerLogic)
        Me.GroupBox7.Controls.Add(Me.btnUpdatePowerLogic)
        Me.GroupBox7.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox7.Location = New System.Drawing.Point(18, 421)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(284, 179)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Configure"
        'btnUpdateFirmware
        Me.btnUpdateFirmware.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnUpdateFirmware.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmware.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmware.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmware.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateFirmware.ForeColor = System.Drawing.Color.Black
        Me.btnUpdateFirmware.Location = New System.Drawing.Point(29, 24)
        Me.btnUpdateFirmware.Name = "btnUpdateFirmware"
        Me.btnUpdateFirmware.Size = New System.Drawing.Size(227, 23)
        Me.btnUpdateFirmware.TabIndex = 0
        Me.btnUpdateFirmware.Text = "Update Controller Firmware via COM port..."
        Me.btnUpdateFirmware.UseVisualStyleBackColor = True
        'btnUpdateFirmwareUSB
        Me.btnUpdateFirmwareUSB.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnUpdateFirmwareUSB.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmwareUSB.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmwareUSB.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateFirmwareUSB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateFirmwareUSB.ForeColor = System.Drawing.Color.Black
        Me.btnUpdateFirmwareUSB.Location = New System.Drawing.Point(29, 53)
        Me.btnUpdateFirmwareUSB.Name = "btnUpdateFirmwareUSB"
        Me.btnUpdateFirmwareUSB.Size = New System.Drawing.Size(227, 23)
        Me.btnUpdateFirmwareUSB.TabIndex = 1
        Me.btnUpdateFirmwareUSB.Text = "Update Controller Firmware via USB..."
        Me.btnUpdateFirmwareUSB.UseVisualStyleBackColor = True
        'btnUpdateScript
        Me.btnUpdateScript.Enabled = False
        Me.btnUpdateScript.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnUpdateScript.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateScript.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateScript.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateScript.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateScript.ForeColor = System.Drawing.Color.Black
        Me.btnUpdateScript.Location = New System.Drawing.Point(29, 82)
        Me.btnUpdateScript.Name = "btnUpdateScript"
        Me.btnUpdateScript.Size = New System.Drawing.Size(227, 23)
        Me.btnUpdateScript.TabIndex = 2
        Me.btnUpdateScript.Text = "Update Script..."
        Me.btnUpdateScript.UseVisualStyleBackColor = True
        'btnUpdateControllerLogic
        Me.btnUpdateControllerLogic.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnUpdateControllerLogic.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateControllerLogic.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateControllerLogic.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdateControllerLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateControllerLogic.ForeColor = System.Drawing.Color.Black
        Me.btnUpdateControllerLogic.Location = New System.Drawing.Point(29, 112)
        Me.btnUpdateControllerLogic.Name = "btnUpdateControllerLogic"
        Me.btnUpdateControllerLogic.Size = New System.Drawing.Size(227, 23)
        Me.btnUpdateControllerLogic.TabIndex = 3
        Me.btnUpdateControllerLogic.Text = "Update Control Unit Logic..."
        Me.btnUpdateControllerLogic.UseVisualStyleBackColor = True
        'btnUpdatePowerLogic
        Me.btnUpdatePowerLogic.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnUpdatePowerLogic.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdatePowerLogic.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdatePowerLogic.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnUpdatePowerLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdatePowerLogic.ForeColor = System.Drawing.Color.Black
        Me.btnUpdatePowerLogic.Location = New System.Drawing.Point(29, 141)
        Me.btnUpdatePowerLogic.Name = "btnUpdatePowerLogic"
        Me.btnUpdatePowerLogic.Size = New System.Drawing.Size(227, 23)
        Me.btnUpdatePowerLogic.TabIndex = 4
        Me.btnUpdatePowerLogic.Text = "Update Power Unit Logic..."
        Me.btnUpdatePowerLogic.UseVisualStyleBackColor = True
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.TxData1)
        Me.GroupBox6.Controls.Add(Me.SendButton1)
        Me.GroupBox6.Controls.Add(Me.SendButton2)
        Me.GroupBox6.Controls.Add(Me.SendButton3)
        Me.GroupBox6.Controls.Add(Me.SendButton4)
        Me.GroupBox6.Controls.Add(Me.SendButton5)
        Me.GroupBox6.Controls.Add(Me.SendButton6)
        Me.GroupBox6.Controls.Add(Me.SendButton7)
        Me.GroupBox6.Controls.Add(Me.TxData2)
        Me.GroupBox6.Controls.Add(Me.SendButton9)
        Me.GroupBox6.Controls.Add(Me.SendButton8)
        Me.GroupBox6.Controls.Add(Me.TxData3)
        Me.GroupBox6.Controls.Add(Me.btnClearRx)
        Me.GroupBox6.Controls.Add(Me.StopButton)
        Me.GroupBox6.Controls.Add(Me.SendButton10)
        Me.GroupBox6.Controls.Add(Me.TxData10)
        Me.GroupBox6.Controls.Add(Me.TxData4)
        Me.GroupBox6.Controls.Add(Me.TxData8)
        Me.GroupBox6.Controls.Add(Me.TxData5)
        Me.GroupBox6.Controls.Add(Me.TxData9)
        Me.GroupBox6.Controls.Add(Me.TxData6)
        Me.GroupBox6.Controls.Add(Me.TxData7)
        Me.GroupBox6.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox6.Location = New System.Drawing.Point(18, 13)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(284, 320)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Out Data"
        'TxData1
        Me.TxData1.AcceptsReturn = True
        Me.TxData1.ForeColor = System.Drawing.Color.Black
        Me.TxData1.Location = New System.Drawing.Point(6, 19)
        Me.TxData1.Name = "TxData1"
        Me.TxData1.Size = New System.Drawing.Size(203, 20)
        Me.TxData1.TabIndex = 1
        'SendButton1
        Me.SendButton1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton1.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton1.ForeColor = System.Drawing.Color.Black
        Me.SendButton1.Location = New System.Drawing.Point(226, 19)
        Me.SendButton1.Name = "SendButton1"
        Me.SendButton1.Size = New System.Drawing.Size(50, 21)
        Me.SendButton1.TabIndex = 2
        Me.SendButton1.Text = "Send"
        Me.SendButton1.UseVisualStyleBackColor = True
        'SendButton2
        Me.SendButton2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton2.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton2.ForeColor = System.Drawing.Color.Black
        Me.SendButton2.Location = New System.Drawing.Point(226, 46)
        Me.SendButton2.Name = "SendButton2"
        Me.SendButton2.Size = New System.Drawing.Size(50, 21)
        Me.SendButton2.TabIndex = 4
        Me.SendButton2.Text = "Send"
        Me.SendButton2.UseVisualStyleBackColor = True
        'SendButton3
        Me.SendButton3.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton3.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton3.ForeColor = System.Drawing.Color.Black
        Me.SendButton3.Location = New System.Drawing.Point(226, 73)
        Me.SendButton3.Name = "SendButton3"
        Me.SendButton3.Size = New System.Drawing.Size(50, 21)
        Me.SendButton3.TabIndex = 6
        Me.SendButton3.Text = "Send"
        Me.SendButton3.UseVisualStyleBackColor = True
        'SendButton4
        Me.SendButton4.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton4.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton4.ForeColor = System.Drawing.Color.Black
        Me.SendButton4.Location = New System.Drawing.Point(226, 100)
        Me.SendButton4.Name = "SendButton4"
        Me.SendButton4.Size = New System.Drawing.Size(50, 21)
        Me.SendButton4.TabIndex = 8
        Me.SendButton4.Text = "Send"
        Me.SendButton4.UseVisualStyleBackColor = True
        'SendButton5
        Me.SendButton5.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton5.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton5.ForeColor = System.Drawing.Color.Black
        Me.SendButton5.Location = New System.Drawing.Point(226, 127)
        Me.SendButton5.Name = "SendButton5"
        Me.SendButton5.Size = New System.Drawing.Size(50, 21)
        Me.SendButton5.TabIndex = 10
        Me.SendButton5.Text = "Send"
        Me.SendButton5.UseVisualStyleBackColor = True
        'SendButton6
        Me.SendButton6.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton6.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton6.ForeColor = System.Drawing.Color.Black
        Me.SendButton6.Location = New System.Drawing.Point(226, 154)
        Me.SendButton6.Name = "SendButton6"
        Me.SendButton6.Size = New System.Drawing.Size(50, 21)
        Me.SendButton6.TabIndex = 12
        Me.SendButton6.Text = "Send"
        Me.SendButton6.UseVisualStyleBackColor = True
        'SendButton7
        Me.SendButton7.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton7.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton7.ForeColor = System.Drawing.Color.Black
        Me.SendButton7.Location = New System.Drawing.Point(226, 180)
        Me.SendButton7.Name = "SendButton7"
        Me.SendButton7.Size = New System.Drawing.Size(50, 21)
        Me.SendButton7.TabIndex = 14
        Me.SendButton7.Text = "Send"
        Me.SendButton7.UseVisualStyleBackColor = True
        'TxData2
        Me.TxData2.AcceptsReturn = True
        Me.TxData2.ForeColor = System.Drawing.Color.Black
        Me.TxData2.Location = New System.Drawing.Point(6, 46)
        Me.TxData2.Name = "TxData2"
        Me.TxData2.Size = New System.Drawing.Size(203, 20)
        Me.TxData2.TabIndex = 3
        'SendButton9
        Me.SendButton9.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton9.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton9.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton9.ForeColor = System.Drawing.Color.Black
        Me.SendButton9.Location = New System.Drawing.Point(226, 232)
        Me.SendButton9.Name = "SendButton9"
        Me.SendButton9.Size = New System.Drawing.Size(50, 21)
        Me.SendButton9.TabIndex = 18
        Me.SendButton9.Text = "Send"
        Me.SendButton9.UseVisualStyleBackColor = True
        'SendButton8
        Me.SendButton8.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton8.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton8.ForeColor = System.Drawing.Color.Black
        Me.SendButton8.Location = New System.Drawing.Point(226, 206)
        Me.SendButton8.Name = "SendButton8"
        Me.SendButton8.Size = New System.Drawing.Size(50, 21)
        Me.SendButton8.TabIndex = 16
        Me.SendButton8.Text = "Send"
        Me.SendButton8.UseVisualStyleBackColor = True
        'TxData3
        Me.TxData3.AcceptsReturn = True
        Me.TxData3.ForeColor = System.Drawing.Color.Black
        Me.TxData3.Location = New System.Drawing.Point(6, 73)
        Me.TxData3.Name = "TxData3"
        Me.TxData3.Size = New System.Drawing.Size(203, 20)
        Me.TxData3.TabIndex = 5
        'btnClearRx
        Me.btnClearRx.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnClearRx.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClearRx.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClearRx.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnClearRx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearRx.ForeColor = System.Drawing.Color.Black
        Me.btnClearRx.Location = New System.Drawing.Point(6, 285)
        Me.btnClearRx.Name = "btnClearRx"
        Me.btnClearRx.Size = New System.Drawing.Size(50, 23)
        Me.btnClearRx.TabIndex = 21
        Me.btnClearRx.Text = "Clear"
        Me.btnClearRx.UseVisualStyleBackColor = True
        'StopButton
        Me.StopButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.StopButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.StopButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StopButton.ForeColor = System.Drawing.Color.Black
        Me.StopButton.Location = New System.Drawing.Point(226, 285)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(50, 23)
        Me.StopButton.TabIndex = 22
        Me.StopButton.Text = "Stop"
        Me.StopButton.UseVisualStyleBackColor = True
        'SendButton10
        Me.SendButton10.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendButton10.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton10.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton10.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.SendButton10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton10.ForeColor = System.Drawing.Color.Black
        Me.SendButton10.Location = New System.Drawing.Point(226, 258)
        Me.SendButton10.Name = "SendButton10"
        Me.SendButton10.Size = New System.Drawing.Size(50, 21)
        Me.SendButton10.TabIndex = 20
        Me.SendButton10.Text = "Send"
        Me.SendButton10.UseVisualStyleBackColor = True
        'TxData10
        Me.TxData10.AcceptsReturn = True
        Me.TxData10.ForeColor = System.Drawing.Color.Black
        Me.TxData10.Location = New System.Drawing.Point(6, 258)
        Me.TxData10.Name = "TxData10"
        Me.TxData10.Size = New System.Drawing.Size(203, 20)
        Me.TxData10.TabIndex = 19
        'TxData4
        Me.TxData4.AcceptsReturn = True
        Me.TxData4.ForeColor = System.Drawing.Color.Black
        Me.TxData4.Location = New System.Drawing.Point(6, 100)
        Me.TxData4.Name = "TxData4"
        Me.TxData4.Size = New System.Drawing.Size(203, 20)
        Me.TxData4.TabIndex = 7
        'TxData8
        Me.TxData8.AcceptsReturn = True
        Me.TxData8.ForeColor = System.Drawing.Color.Black
        Me.TxData8.Location = New System.Drawing.Point(6, 206)
        Me.TxData8.Name = "TxData8"
        Me.TxData8.Size = New System.Drawing.Size(203, 20)
        Me.TxData8.TabIndex = 15
        'TxData5
        Me.TxData5.AcceptsReturn = True
        Me.TxData5.ForeColor = System.Drawing.Color.Black
        Me.TxData5.Location = New System.Drawing.Point(6, 127)
        Me.TxData5.Name = "TxData5"
        Me.TxData5.Size = New System.Drawing.Size(203, 20)
        Me.TxData5.TabIndex = 9
        'TxData9
        Me.TxData9.AcceptsReturn = True
        Me.TxData9.ForeColor = System.Drawing.Color.Black
        Me.TxData9.Location = New System.Drawing.Point(6, 232)
        Me.TxData9.Name = "TxData9"
        Me.TxData9.Size = New System.Drawing.Size(203, 20)
        Me.TxData9.TabIndex = 17
        'TxData6
        Me.TxData6.AcceptsReturn = True
        Me.TxData6.ForeColor = System.Drawing.Color.Black
        Me.TxData6.Location = New System.Drawing.Point(6, 154)
        Me.TxData6.Name = "TxData6"
        Me.TxData6.Size = New System.Drawing.Size(203, 20)
        Me.TxData6.TabIndex = 11
        'TxData7
        Me.TxData7.AcceptsReturn = True
        Me.TxData7.ForeColor = System.Drawing.Color.Black
        Me.TxData7.Location = New System.Drawing.Point(6, 180)
        Me.TxData7.Name = "TxData7"
        Me.TxData7.Size = New System.Drawing.Size(203, 20)
        Me.TxData7.TabIndex = 13
        'GroupBox5
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.LogViewer1)
        Me.GroupBox5.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox5.Location = New System.Drawing.Point(318, 13)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(677, 681)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Controller Log"
        'LogViewer1
        Me.LogViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogViewer1.BackColor = System.Drawing.SystemColors.Window
        Me.LogViewer1.ForeColor = System.Drawing.Color.Black
        Me.LogViewer1.Location = New System.Drawing.Point(8, 19)
        Me.LogViewer1.Name = "LogViewer1"
        Me.LogViewer1.Size = New System.Drawing.Size(661, 656)
        Me.LogViewer1.TabIndex = 1
        'tpDiagnostics
        Me.tpDiagnostics.BackColor = System.Drawing.Color.White
        Me.tpDiagnostics.Controls.Add(Me.diagnosticsControl)
        Me.tpDiagnostics.Location = New System.Drawing.Point(4, 22)
        Me.tpDiagnostics.Name = "tpDiagnostics"
        Me.tpDiagnostics.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDiagnostics.Size = New System.Drawing.Size(1016, 709)
        Me.tpDiagnostics.TabIndex = 1
        Me.tpDiagnostics.Text = "Diagnostics"
        'diagnosticsControl
        Me.diagnosticsControl.AutoScroll = True
        Me.diagnosticsControl.BackColor = System.Drawing.Color.White
        Me.diagnosticsControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.diagnosticsControl.IsActive = False
        Me.diagnosticsControl.Location = New System.Drawing.Point(3, 3)
        Me.diagnosticsControl.Name = "diagnosticsControl"
        Me.diagnosticsControl.Size = New System.Drawing.Size(1010, 703)
        Me.diagnosticsControl.TabIndex = 0
        'tpSyntax
        Me.tpSyntax.BackColor = System.Drawing.Color.White
        Me.tpSyntax.Controls.Add(Me.syntaxEditor)
        Me.tpSyntax.Location = New System.Drawing.Point(4, 22)
        Me.tpSyntax.Name = "tpSyntax"
        Me.tpSyntax.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSyntax.Size = New System.Drawing.Size(1016, 709)
        Me.tpSyntax.TabIndex = 4
        Me.tpSyntax.Text = "Scripting"
        'syntaxEditor
        Me.syntaxEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxEditor.HideInspectButton = True
        Me.syntaxEditor.HideSimulateButton = True
        Me.syntaxEditor.HideToDeviceButton = True
        Me.syntaxEditor.HideToRemoteButton = True
        Me.syntaxEditor.IsInspectingVariables = False
        Me.syntaxEditor.Location = New System.Drawing.Point(3, 3)
        Me.syntaxEditor.Name = "syntaxEditor"
        Me.syntaxEditor.Size = New System.Drawing.Size(1010, 703)
        Me.syntaxEditor.TabIndex = 0
        'tpSdCard
        Me.tpSdCard.BackColor = System.Drawing.Color.White
        Me.tpSdCard.Controls.Add(Me.fileViewer)
        Me.tpSdCard.Location = New System.Drawing.Point(4, 22)
        Me.tpSdCard.Name = "tpSdCard"
        Me.tpSdCard.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSdCard.Size = New System.Drawing.Size(1016, 709)
        Me.tpSdCard.TabIndex = 5
        Me.tpSdCard.Text = "SD Card"
        'fileViewer
        Me.fileViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fileViewer.Location = New System.Drawing.Point(3, 3)
        Me.fileViewer.Name = "fileViewer"
        Me.fileViewer.Size = New System.Drawing.Size(1010, 703)
        Me.fileViewer.TabIndex = 0
        'TextBox7
        Me.TextBox7.Location = New System.Drawing.Point(871, 79)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(54, 20)
        Me.TextBox7.TabIndex = 12
        'TextBox6
        Me.TextBox6.Location = New System.Drawing.Point(811, 79)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(54, 20)
        Me.TextBox6.TabIndex = 13
        'TextBox5
        Me.TextBox5.Location = New System.Drawing.Point(751, 79)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(54, 20)
        Me.TextBox5.TabIndex = 14
        'ComboBox8
        Me.ComboBox8.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox8.Location = New System.Drawing.Point(636, 267)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox8.TabIndex = 9
        Me.ComboBox8.Text = "Off"
        'ComboBox7
        Me.ComboBox7.ForeColor = System.Drawing.Color.SpringGreen
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox7.Location = New System.Drawing.Point(636, 240)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox7.TabIndex = 10
        Me.ComboBox7.Text = "Off"
        'ComboBox6
        Me.ComboBox6.ForeColor = System.Drawing.Color.OliveDrab
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox6.Location = New System.Drawing.Point(636, 213)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox6.TabIndex = 11
        Me.ComboBox6.Text = "Off"
        'ComboBox5
        Me.ComboBox5.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox5.Location = New System.Drawing.Point(636, 186)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox5.TabIndex = 5
        Me.ComboBox5.Text = "Off"
        'ComboBox4
        Me.ComboBox4.ForeColor = System.Drawing.Color.DarkOrange
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox4.Location = New System.Drawing.Point(636, 159)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox4.TabIndex = 4
        Me.ComboBox4.Text = "Off"
        'ComboBox3
        Me.ComboBox3.ForeColor = System.Drawing.Color.SaddleBrown
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox3.Location = New System.Drawing.Point(636, 132)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox3.TabIndex = 6
        Me.ComboBox3.Text = "Off"
        'ComboBox2
        Me.ComboBox2.ForeColor = System.Drawing.Color.Salmon
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox2.Location = New System.Drawing.Point(636, 105)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox2.TabIndex = 8
        Me.ComboBox2.Text = "Off"
        'ComboBox1
        Me.ComboBox1.ForeColor = System.Drawing.Color.Red
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox1.Location = New System.Drawing.Point(636, 78)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox1.TabIndex = 7
        Me.ComboBox1.Text = "Off"
        'TrackBar5
        Me.TrackBar5.Location = New System.Drawing.Point(37, 35)
        Me.TrackBar5.Name = "TrackBar5"
        Me.TrackBar5.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar5.TabIndex = 6
        Me.TrackBar5.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        'TrackBar4
        Me.TrackBar4.Location = New System.Drawing.Point(37, 70)
        Me.TrackBar4.Name = "TrackBar4"
        Me.TrackBar4.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar4.TabIndex = 6
        'RadioButton37
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Location = New System.Drawing.Point(275, 16)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton37.TabIndex = 4
        Me.RadioButton37.TabStop = True
        Me.RadioButton37.Text = "1"
        Me.RadioButton37.UseVisualStyleBackColor = True
        'RadioButton38
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(238, 16)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton38.TabIndex = 4
        Me.RadioButton38.TabStop = True
        Me.RadioButton38.Text = "1"
        Me.RadioButton38.UseVisualStyleBackColor = True
        'RadioButton39
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(201, 16)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton39.TabIndex = 4
        Me.RadioButton39.TabStop = True
        Me.RadioButton39.Text = "1"
        Me.RadioButton39.UseVisualStyleBackColor = True
        'RadioButton40
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(164, 16)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton40.TabIndex = 4
        Me.RadioButton40.TabStop = True
        Me.RadioButton40.Text = "1"
        Me.RadioButton40.UseVisualStyleBackColor = True
        'RadioButton41
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(127, 16)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton41.TabIndex = 4
        Me.RadioButton41.TabStop = True
        Me.RadioButton41.Text = "1"
        Me.RadioButton41.UseVisualStyleBackColor = True
        'RadioButton42
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(90, 16)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton42.TabIndex = 4
        Me.RadioButton42.TabStop = True
        Me.RadioButton42.Text = "1"
        Me.RadioButton42.UseVisualStyleBackColor = True
        'RadioButton43
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Location = New System.Drawing.Point(53, 16)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton43.TabIndex = 4
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = "1"
        Me.RadioButton43.UseVisualStyleBackColor = True
        'RadioButton44
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton44.TabIndex = 4
        Me.RadioButton44.TabStop = True
        Me.RadioButton44.Text = "1"
        Me.RadioButton44.UseVisualStyleBackColor = True
        'RadioButton22
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Location = New System.Drawing.Point(777, 16)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton22.TabIndex = 4
        Me.RadioButton22.TabStop = True
        Me.RadioButton22.Text = "1"
        Me.RadioButton22.UseVisualStyleBackColor = True
        'RadioButton21
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(740, 16)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton21.TabIndex = 4
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.Text = "1"
        Me.RadioButton21.UseVisualStyleBackColor = True
        'RadioButton20
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(710, 16)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton20.TabIndex = 4
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.Text = "1"
        Me.RadioButton20.UseVisualStyleBackColor = True
        'RadioButton19
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(673, 16)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton19.TabIndex = 4
        Me.RadioButton19.TabStop = True
        Me.RadioButton19.Text = "1"
        Me.RadioButton19.UseVisualStyleBackColor = True
        'RadioButton18
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(645, 16)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton18.TabIndex = 4
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "1"
        Me.RadioButton18.UseVisualStyleBackColor = True
        'RadioButton17
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(608, 16)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton17.TabIndex = 4
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "1"
        Me.RadioButton17.UseVisualStyleBackColor = True
        'RadioButton16
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(571, 16)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton16.TabIndex = 4
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "1"
        Me.RadioButton16.UseVisualStyleBackColor = True
        'RadioButton15
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(534, 16)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton15.TabIndex = 4
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "1"
        Me.RadioButton15.UseVisualStyleBackColor = True
        'RadioButton14
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(497, 16)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton14.TabIndex = 4
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "1"
        Me.RadioButton14.UseVisualStyleBackColor = True
        'RadioButton13
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(460, 16)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton13.TabIndex = 4
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "1"
        Me.RadioButton13.UseVisualStyleBackColor = True
        'RadioButton12
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(423, 16)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton12.TabIndex = 4
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "1"
        Me.RadioButton12.UseVisualStyleBackColor = True
        'RadioButton11
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(386, 16)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton11.TabIndex = 4
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "1"
        Me.RadioButton11.UseVisualStyleBackColor = True
        'RadioButton10
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(349, 16)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton10.TabIndex = 4
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "1"
        Me.RadioButton10.UseVisualStyleBackColor = True
        'RadioButton9
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(312, 16)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton9.TabIndex = 4
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "1"
        Me.RadioButton9.UseVisualStyleBackColor = True
        'RadioButton8
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(275, 16)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton8.TabIndex = 4
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "1"
        Me.RadioButton8.UseVisualStyleBackColor = True
        'RadioButton7
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(238, 16)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton7.TabIndex = 4
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "1"
        Me.RadioButton7.UseVisualStyleBackColor = True
        'RadioButton6
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(201, 16)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton6.TabIndex = 4
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "1"
        Me.RadioButton6.UseVisualStyleBackColor = True
        'RadioButton5
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(164, 16)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "1"
        Me.RadioButton5.UseVisualStyleBackColor = True
        'RadioButton4
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(127, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "1"
        Me.RadioButton4.UseVisualStyleBackColor = True
        'RadioButton3
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(90, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton3.TabIndex = 4
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "1"
        Me.RadioButton3.UseVisualStyleBackColor = True
        'RadioButton2
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(53, 16)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "1"
        Me.RadioButton2.UseVisualStyleBackColor = True
        'RadioButton1
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        'RadioButton28
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(160, 16)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton28.TabIndex = 4
        Me.RadioButton28.TabStop = True
        Me.RadioButton28.Text = "Out 2"
        Me.RadioButton28.UseVisualStyleBackColor = True
        'RadioButton29
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(88, 16)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton29.TabIndex = 4
        Me.RadioButton29.TabStop = True
        Me.RadioButton29.Text = "Out 1"
        Me.RadioButton29.UseVisualStyleBackColor = True
        'RadioButton30
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(416, 21)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton30.TabIndex = 4
        Me.RadioButton30.TabStop = True
        Me.RadioButton30.Text = "9"
        Me.RadioButton30.UseVisualStyleBackColor = True
        'RadioButton31
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(366, 21)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton31.TabIndex = 4
        Me.RadioButton31.TabStop = True
        Me.RadioButton31.Text = "8"
        Me.RadioButton31.UseVisualStyleBackColor = True
        'RadioButton32
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(316, 21)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton32.TabIndex = 4
        Me.RadioButton32.TabStop = True
        Me.RadioButton32.Text = "7"
        Me.RadioButton32.UseVisualStyleBackColor = True
        'RadioButton33
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(266, 21)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton33.TabIndex = 4
        Me.RadioButton33.TabStop = True
        Me.RadioButton33.Text = "6"
        Me.RadioButton33.UseVisualStyleBackColor = True
        'RadioButton48
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(216, 21)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton48.TabIndex = 4
        Me.RadioButton48.TabStop = True
        Me.RadioButton48.Text = "5"
        Me.RadioButton48.UseVisualStyleBackColor = True
        'RadioButton49
        Me.RadioButton49.AutoSize = True
        Me.RadioButton49.Location = New System.Drawing.Point(166, 21)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton49.TabIndex = 4
        Me.RadioButton49.TabStop = True
        Me.RadioButton49.Text = "4"
        Me.RadioButton49.UseVisualStyleBackColor = True
        'RadioButton50
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(116, 21)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton50.TabIndex = 4
        Me.RadioButton50.TabStop = True
        Me.RadioButton50.Text = "3"
        Me.RadioButton50.UseVisualStyleBackColor = True
        'RadioButton51
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(66, 21)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton51.TabIndex = 4
        Me.RadioButton51.TabStop = True
        Me.RadioButton51.Text = "2"
        Me.RadioButton51.UseVisualStyleBackColor = True
        'RadioButton52
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(16, 21)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton52.TabIndex = 4
        Me.RadioButton52.TabStop = True
        Me.RadioButton52.Text = "1"
        Me.RadioButton52.UseVisualStyleBackColor = True
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(65, 139)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(13, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "4"
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(65, 106)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(13, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "3"
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(65, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(13, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "2"
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(65, 35)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(13, 13)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "1"
        'TextBox9
        Me.TextBox9.Location = New System.Drawing.Point(85, 136)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(79, 20)
        Me.TextBox9.TabIndex = 0
        'TextBox10
        Me.TextBox10.Location = New System.Drawing.Point(85, 103)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(79, 20)
        Me.TextBox10.TabIndex = 0
        'TextBox11
        Me.TextBox11.Location = New System.Drawing.Point(85, 68)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(79, 20)
        Me.TextBox11.TabIndex = 0
        'TextBox12
        Me.TextBox12.Location = New System.Drawing.Point(85, 32)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(79, 20)
        Me.TextBox12.TabIndex = 0
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(65, 152)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(13, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "6"
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(65, 126)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "5"
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(65, 100)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "4"
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(65, 74)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "3"
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(65, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "2"
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(65, 22)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(13, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "1"
        'TextBox13
        Me.TextBox13.Location = New System.Drawing.Point(96, 149)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(79, 20)
        Me.TextBox13.TabIndex = 0
        'TextBox14
        Me.TextBox14.Location = New System.Drawing.Point(96, 123)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(79, 20)
        Me.TextBox14.TabIndex = 0
        'TextBox15
        Me.TextBox15.Location = New System.Drawing.Point(96, 97)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(79, 20)
        Me.TextBox15.TabIndex = 0
        'TextBox16
        Me.TextBox16.Location = New System.Drawing.Point(96, 19)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(79, 20)
        Me.TextBox16.TabIndex = 0
        'TextBox17
        Me.TextBox17.Location = New System.Drawing.Point(96, 45)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(79, 20)
        Me.TextBox17.TabIndex = 0
        'TextBox18
        Me.TextBox18.Location = New System.Drawing.Point(96, 71)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(79, 20)
        Me.TextBox18.TabIndex = 0
        'Button24
        Me.Button24.Location = New System.Drawing.Point(636, 50)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(31, 19)
        Me.Button24.TabIndex = 20
        Me.Button24.Text = "-"
        Me.Button24.UseVisualStyleBackColor = True
        'Button25
        Me.Button25.Location = New System.Drawing.Point(636, 29)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(31, 19)
        Me.Button25.TabIndex = 20
        Me.Button25.Text = "-"
        Me.Button25.UseVisualStyleBackColor = True
        'Button26
        Me.Button26.Location = New System.Drawing.Point(7, 50)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(31, 19)
        Me.Button26.TabIndex = 20
        Me.Button26.Text = "++"
        Me.Button26.UseVisualStyleBackColor = True
        'Button27
        Me.Button27.Location = New System.Drawing.Point(7, 29)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(31, 19)
        Me.Button27.TabIndex = 20
        Me.Button27.Text = "++"
        Me.Button27.UseVisualStyleBackColor = True
        'Button28
        Me.Button28.Location = New System.Drawing.Point(833, 50)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(29, 19)
        Me.Button28.TabIndex = 20
        Me.Button28.Text = "Go"
        Me.Button28.UseVisualStyleBackColor = True
        'Button29
        Me.Button29.Location = New System.Drawing.Point(705, 50)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(52, 19)
        Me.Button29.TabIndex = 20
        Me.Button29.Text = "Stop"
        Me.Button29.UseVisualStyleBackColor = True
        'Button30
        Me.Button30.Location = New System.Drawing.Point(833, 29)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(29, 19)
        Me.Button30.TabIndex = 20
        Me.Button30.Text = "Go"
        Me.Button30.UseVisualStyleBackColor = True
        'TextBox19
        Me.TextBox19.Location = New System.Drawing.Point(772, 50)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(55, 20)
        Me.TextBox19.TabIndex = 26
        'Button31
        Me.Button31.Location = New System.Drawing.Point(705, 29)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(52, 19)
        Me.Button31.TabIndex = 20
        Me.Button31.Text = "Stop"
        Me.Button31.UseVisualStyleBackColor = True
        'Button32
        Me.Button32.Location = New System.Drawing.Point(664, 50)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(35, 19)
        Me.Button32.TabIndex = 20
        Me.Button32.Text = "--"
        Me.Button32.UseVisualStyleBackColor = True
        'TextBox20
        Me.TextBox20.Location = New System.Drawing.Point(772, 29)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(55, 20)
    End Sub
End Class
