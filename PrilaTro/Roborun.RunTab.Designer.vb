Option Explicit On

Imports STRIPLib
Imports System.Math
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports PrilaTro.Core
Imports PrilaTro.CustomForms
Imports PrilaTro.TreeDesigner
Imports PrilaTro.TreeDesigner.Core
Imports PrilaTro.TreeDesigner.Core.Designer
Imports PrilaTro.TreeDesigner.Core.Runtime
Imports PrilaTro.TreeDesigner.UserControls
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.Controls
Imports PrilaTro.TreeHelpers.Designer
Imports PrilaTro.TreeHelpers.EventArguments
Imports PrilaTro.TreeHelpers.Licensing
Imports PrilaTro.UserControls
Imports LidorSystems.IntegralUI
Imports LidorSystems.IntegralUI.Containers
Imports LidorSystems.IntegralUI.ColorPicker
Imports LidorSystems.IntegralUI.Icons
Imports LidorSystems.IntegralUI.Lists
Imports LidorSystems.IntegralUI.Lists.TreeView
Imports LidorSystems.IntegralUI.Menus
Imports LidorSystems.IntegralUI.Style
Imports LidorSystems.IntegralUI.Lists.Style
Imports LidorSystems.IntegralUI.Ribbon
Imports LidorSystems.IntegralUI.Tabs
Imports System.Drawing

Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements IRangeEditorSupport

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim TreeViewFormatStyle2 As LidorSystems.IntegralUI.Lists.Style.TreeViewFormatStyle = New LidorSystems.IntegralUI.Lists.Style.TreeViewFormatStyle
        Dim BorderCornerShape2 As LidorSystems.IntegralUI.Style.BorderCornerShape = New LidorSystems.IntegralUI.Style.BorderCornerShape
        Dim ListItemColorStyle2 As LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle = New LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle
        Dim ListItemFormatStyle2 As LidorSystems.IntegralUI.Lists.Style.ListItemFormatStyle = New LidorSystems.IntegralUI.Lists.Style.ListItemFormatStyle
        Dim BorderCornerShape3 As LidorSystems.IntegralUI.Style.BorderCornerShape = New LidorSystems.IntegralUI.Style.BorderCornerShape
        Dim TreeNode20 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode21 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode22 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode23 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode24 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode25 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode26 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode27 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode28 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode29 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode30 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode31 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode32 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode33 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode34 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode35 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode36 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode37 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode38 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode39 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode40 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode41 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode42 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode43 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode44 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim TreeNode45 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim ListItemColorStyle3 As LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle = New LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle
        Dim WatermarkImage2 As LidorSystems.IntegralUI.Style.WatermarkImage = New LidorSystems.IntegralUI.Style.WatermarkImage
        Me.btnSaveToController.Size = New System.Drawing.Size(148, 33)
        Me.btnSaveToController.TabIndex = 5
        Me.btnSaveToController.Text = "Save to Controller"
        Me.btnSaveToController.UseVisualStyleBackColor = False
        Me.btnLoadFromController.BackColor = System.Drawing.Color.White
        Me.btnLoadFromController.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnLoadFromController.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromController.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromController.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromController.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadFromController.Location = New System.Drawing.Point(806, 50)
        Me.btnLoadFromController.Name = "btnLoadFromController"
        Me.btnLoadFromController.Size = New System.Drawing.Size(148, 33)
        Me.btnLoadFromController.TabIndex = 4
        Me.btnLoadFromController.Text = "Load from Controller"
        Me.btnLoadFromController.UseVisualStyleBackColor = False
        '
        'treePowerBoard
        '
        Me.treePowerBoard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.treePowerBoard.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.treePowerBoard.ContentPanel.Location = New System.Drawing.Point(2, 2)
        Me.treePowerBoard.ContentPanel.Name = ""
        Me.treePowerBoard.ContentPanel.Size = New System.Drawing.Size(356, 636)
        Me.treePowerBoard.ContentPanel.TabIndex = 3
        Me.treePowerBoard.ContentPanel.TabStop = False
        Me.treePowerBoard.Cursor = System.Windows.Forms.Cursors.Default
        BorderCornerShape2.BottomLeft = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape2.BottomRight = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape2.TopLeft = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape2.TopRight = LidorSystems.IntegralUI.Style.CornerShape.Round3
        TreeViewFormatStyle2.BorderCornerShape = BorderCornerShape2
        TreeViewFormatStyle2.LineStyle = LidorSystems.IntegralUI.Style.LineStyle.Dotted
        Me.treePowerBoard.FormatStyle = TreeViewFormatStyle2
        ListItemColorStyle2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.treePowerBoard.HoverNodeStyle = ListItemColorStyle2
        Me.treePowerBoard.ItemHighlightType = LidorSystems.IntegralUI.Lists.ListItemHighlightType.Row
        Me.treePowerBoard.Location = New System.Drawing.Point(420, 38)
        Me.treePowerBoard.Name = "treePowerBoard"
        BorderCornerShape3.BottomLeft = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape3.BottomRight = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape3.TopLeft = LidorSystems.IntegralUI.Style.CornerShape.Round3
        BorderCornerShape3.TopRight = LidorSystems.IntegralUI.Style.CornerShape.Round3
        ListItemFormatStyle2.BorderCornerShape = BorderCornerShape3
        Me.treePowerBoard.NodeFormatStyle = ListItemFormatStyle2
        TreeNode21.TagString = "0;PWM Frequency(Hz): %Control%;PWM Frequency(Hz): <u>%ControlText%</u>;NodeText" & _
            "Box;NoLookup;10;300;131"
        TreeNode21.Text = "PWM Frequency (Hz):"
        TreeNode22.TagString = "70;Max Volt: %Control%;Max Volt: <u>%ControlText%</u>;NodeTextBox;NoLookup;20;100" & _
            ";131"
        TreeNode22.Text = "Max Volt:"
        TreeNode24.TagString = "2;Sensitivity: %Control%;Sensitivity: <u>%ControlText%</u>;NodeComboBox;PWB_SCSEN" & _
            "SITIVITY;0;0;121"
        TreeNode24.Text = "Sensitivity:"
        TreeNode23.Nodes.AddRange(New Object() {TreeNode24})
        TreeNode23.Text = "Short Circuit Protection"
        TreeNode20.Nodes.AddRange(New Object() {TreeNode21, TreeNode22, TreeNode23})
        TreeNode20.Text = "General"
        TreeNode26.Selected = True
        TreeNode26.TagString = "10;Amps Limit(A): %Control%;Amps Limit(A): <u>%ControlText%</u>;NodeTextBox;NoLo" & _
            "okup;10;400;131"
        TreeNode26.Text = "Amps Limit:"
        TreeNode27.TagString = "20;Max Volt Out(%V): %Control%;Max Volt Out(%V): <u>%ControlText%</u>;NodeTextBox" & _
            ";NoLookup;10;100;131"
        TreeNode27.Text = "Max Volt Out(%V)"
        TreeNode28.TagString = "30;Operating Mode: %Control%;Operating Mode: <u>%ControlText%</u>;NodeComboBox;O" & _
            "PERATING_MODE;0;0;121"
        TreeNode28.Text = "Operating Mode:"
        TreeNode30.TagString = "40;Acceleration Mode: %Control%;Acceleration Mode: <u>%ControlText%</u>;NodeCombo" & _
            "Box;MOT_ACCELRATION_MODE;0;0;121"
        TreeNode30.Text = "Acceleration Mode:"
        TreeNode31.TagString = "50;Acceleration: %Control%;Acceleration: <u>%ControlText%</u>;NodeTextBox;NoLooku" & _
            "p;0;5000;131"
        TreeNode31.Text = "Acceleration:"
        TreeNode32.TagString = "60;Decceleration: %Control%;Decceleration: <u>%ControlText%</u>;NodeTextBox;NoLoo" & _
            "kup;0;5000;131"
        TreeNode32.Text = "Decceleration:"
        TreeNode29.Nodes.AddRange(New Object() {TreeNode30, TreeNode31, TreeNode32})
        TreeNode29.Text = "Acceleration"
        TreeNode34.TagString = "80;PID Mode: %Control%;PID Mode: <u>%ControlText%</u>;NodeComboBox;PID_MODE;0;0;1" & _
            "21"
        TreeNode34.Text = "PID Mode:"
        TreeNode35.TagString = "90;Proportional Gain: %Control%;Proportional Gain: <u>%ControlText%</u>;NodeTextB" & _
            "ox;NoLookup;0;1000;131"
        TreeNode35.Text = "Proportional Gain:"
        TreeNode36.TagString = "100;Integral Gain: %Control%;Integral Gain: <u>%ControlText%</u>;NodeTextBox;NoLo" & _
            "okup;0;1000;131"
        TreeNode36.Text = "Integral Gain:"
        TreeNode37.TagString = "110;Differential Gain: %Control%;Differential Gain: <u>%ControlText%</u>;NodeText" & _
            "Box;NoLookup;0;1000;131"
        TreeNode37.Text = "Differential Gain:"
        TreeNode33.Nodes.AddRange(New Object() {TreeNode34, TreeNode35, TreeNode36, TreeNode37})
        TreeNode33.Text = "Closed Loop Parameters"
        TreeNode25.Nodes.AddRange(New Object() {TreeNode26, TreeNode27, TreeNode28, TreeNode29, TreeNode33})
        TreeNode25.Text = "Motor Output"
        TreeNode39.TagString = "120;Safety Current: %Control%;Safety Current: <u>%ControlText%</u>;NodeTextBox;No" & _
            "Lookup;1;10;131"
        TreeNode39.Text = "Safety Current:"
        TreeNode41.TagString = "121;At 0% Output: %Control%;At 0% Output: <u>%ControlText%</u>;NodeTextBox;NoLook" & _
            "up;0;100;131"
        TreeNode41.Text = "At 0% Output:"
        TreeNode42.TagString = "122;At 25% Output: %Control%;At 25% Output: <u>%ControlText%</u>;NodeTextBox;NoLoo" & _
            "kup;0;100;131"
        TreeNode42.Text = "At 25% Output:"
        TreeNode43.TagString = "123;At 50% Output: %Control%;At 50% Output: <u>%ControlText%</u>;NodeTextBox;NoLoo" & _
            "kup;0;100;131"
        TreeNode43.Text = "At 50% Output:"
        TreeNode44.TagString = "124;At 75% Output: %Control%;At 75% Output: <u>%ControlText%</u>;NodeTextBox;NoLook" & _
            "up;0;100;131"
        TreeNode44.Text = "At 75% Output:"
        TreeNode45.TagString = "125;At 100% Output: %Control%;At 100% Output: <u>%ControlText%</u>;NodeTextBox;NoLo" & _
            "okup;0;100;131"
        TreeNode45.Text = "At 100% Output:"
        TreeNode40.Nodes.AddRange(New Object() {TreeNode41, TreeNode42, TreeNode43, TreeNode44, TreeNode45})
        TreeNode40.Text = "Current Curve"
        TreeNode38.Nodes.AddRange(New Object() {TreeNode39, TreeNode40})
        TreeNode38.Text = "Separate Excitation"
        Me.treePowerBoard.Nodes.AddRange(New Object() {TreeNode20, TreeNode25, TreeNode38})
        ListItemColorStyle3.FillStyle = LidorSystems.IntegralUI.Style.FillStyle.Solid
        Me.treePowerBoard.NormalNodeStyle = ListItemColorStyle3
        Me.treePowerBoard.ShowToolTips = True
        Me.treePowerBoard.Size = New System.Drawing.Size(360, 640)
        Me.treePowerBoard.TabIndex = 3
        Me.treePowerBoard.Text = "TreeView1"
        Me.treePowerBoard.WatermarkImage = WatermarkImage2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(417, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Power Output"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Inputs/Outputs"
        '
        'TabRun
        '
        Me.TabRun.AutoScroll = True
        Me.TabRun.BackColor = System.Drawing.Color.White
        Me.TabRun.Controls.Add(Me.pnlInputOutput)
        Me.TabRun.Controls.Add(Me.GroupBox4)
        Me.TabRun.Controls.Add(Me.R2CommandBox)
        Me.TabRun.Controls.Add(Me.ChartBox)
        Me.TabRun.Location = New System.Drawing.Point(4, 22)
        Me.TabRun.Name = "TabRun"
        Me.TabRun.Size = New System.Drawing.Size(1016, 709)
        Me.TabRun.TabIndex = 2
        Me.TabRun.Text = "Run"
        '
        'pnlInputOutput
        '
        Me.pnlInputOutput.Controls.Add(Me.chkAnalogInputs)
        Me.pnlInputOutput.Controls.Add(Me.chkMotorStatus)
        Me.pnlInputOutput.Controls.Add(Me.chkStatus)
        Me.pnlInputOutput.Controls.Add(Me.chkDigitalOutputs)
        Me.pnlInputOutput.Controls.Add(Me.chkPulseInputs)
        Me.pnlInputOutput.Controls.Add(Me.chkDigitalInputs)
        Me.pnlInputOutput.Controls.Add(Me.grpMotorStatus)
        Me.pnlInputOutput.Controls.Add(Me.RCB200DOutputs)
        Me.pnlInputOutput.Controls.Add(Me.GroupBox1)
        Me.pnlInputOutput.Controls.Add(Me.chkFault)
        Me.pnlInputOutput.Controls.Add(Me.RCB200AInputs)
        Me.pnlInputOutput.Controls.Add(Me.RCB200DInputs)
        Me.pnlInputOutput.Controls.Add(Me.PulseBoxR2)
        Me.pnlInputOutput.Controls.Add(Me.GroupBox3)
        Me.pnlInputOutput.Location = New System.Drawing.Point(0, 5)
        Me.pnlInputOutput.Name = "pnlInputOutput"
        Me.pnlInputOutput.Size = New System.Drawing.Size(995, 281)
        Me.pnlInputOutput.TabIndex = 0
        '
        'chkAnalogInputs
        '
        Me.chkAnalogInputs.AutoSize = True
        Me.chkAnalogInputs.Checked = True
        Me.chkAnalogInputs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnalogInputs.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkAnalogInputs.Location = New System.Drawing.Point(668, 4)
        Me.chkAnalogInputs.Name = "chkAnalogInputs"
        Me.chkAnalogInputs.Size = New System.Drawing.Size(93, 17)
        Me.chkAnalogInputs.TabIndex = 8
        Me.chkAnalogInputs.Text = "Analog Inputs"
        Me.chkAnalogInputs.UseVisualStyleBackColor = True
        '
        'chkMotorStatus
        '
        Me.chkMotorStatus.AutoSize = True
        Me.chkMotorStatus.Checked = True
        Me.chkMotorStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMotorStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkMotorStatus.Location = New System.Drawing.Point(10, 58)
        Me.chkMotorStatus.Name = "chkMotorStatus"
        Me.chkMotorStatus.Size = New System.Drawing.Size(88, 17)
        Me.chkMotorStatus.TabIndex = 2
        Me.chkMotorStatus.Text = "Motor Status"
        Me.chkMotorStatus.UseVisualStyleBackColor = True
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.Checked = True
        Me.chkStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkStatus.Location = New System.Drawing.Point(10, 1)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(57, 17)
        Me.chkStatus.TabIndex = 0
        Me.chkStatus.Text = "Status"
        Me.chkStatus.UseVisualStyleBackColor = True
        '
        'chkDigitalOutputs
        '
        Me.chkDigitalOutputs.AutoSize = True
        Me.chkDigitalOutputs.Checked = True
        Me.chkDigitalOutputs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDigitalOutputs.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkDigitalOutputs.Location = New System.Drawing.Point(668, 207)
        Me.chkDigitalOutputs.Name = "chkDigitalOutputs"
        Me.chkDigitalOutputs.Size = New System.Drawing.Size(97, 17)
        Me.chkDigitalOutputs.TabIndex = 12
        Me.chkDigitalOutputs.Text = "Digital Outputs"
        Me.chkDigitalOutputs.UseVisualStyleBackColor = True
        '
        'chkPulseInputs
        '
        Me.chkPulseInputs.AutoSize = True
        Me.chkPulseInputs.Checked = True
        Me.chkPulseInputs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPulseInputs.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkPulseInputs.Location = New System.Drawing.Point(836, 4)
        Me.chkPulseInputs.Name = "chkPulseInputs"
        Me.chkPulseInputs.Size = New System.Drawing.Size(64, 17)
        Me.chkPulseInputs.TabIndex = 10
        Me.chkPulseInputs.Text = "Pulse In"
        Me.chkPulseInputs.UseVisualStyleBackColor = True
        '
        'chkDigitalInputs
        '
        Me.chkDigitalInputs.AutoSize = True
        Me.chkDigitalInputs.Checked = True
        Me.chkDigitalInputs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDigitalInputs.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkDigitalInputs.Location = New System.Drawing.Point(10, 201)
        Me.chkDigitalInputs.Name = "chkDigitalInputs"
        Me.chkDigitalInputs.Size = New System.Drawing.Size(89, 17)
        Me.chkDigitalInputs.TabIndex = 6
        Me.chkDigitalInputs.Text = "Digital Inputs"
        Me.chkDigitalInputs.UseVisualStyleBackColor = True
        '
        'grpMotorStatus
        '
        Me.grpMotorStatus.Controls.Add(Me.pnlMotor3)
        Me.grpMotorStatus.Controls.Add(Me.pnlMotor2)
        Me.grpMotorStatus.Controls.Add(Me.pnlMotor1)
        Me.grpMotorStatus.Location = New System.Drawing.Point(3, 58)
        Me.grpMotorStatus.Name = "grpMotorStatus"
        Me.grpMotorStatus.Size = New System.Drawing.Size(656, 87)
        Me.grpMotorStatus.TabIndex = 3
        Me.grpMotorStatus.TabStop = False
        '
        'pnlMotor3
        '
        Me.pnlMotor3.Controls.Add(Me.Label11)
        Me.pnlMotor3.Controls.Add(Me.lstMotor3)
        Me.pnlMotor3.Location = New System.Drawing.Point(3, 60)
        Me.pnlMotor3.Name = "pnlMotor3"
        Me.pnlMotor3.Size = New System.Drawing.Size(650, 20)
        Me.pnlMotor3.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Motor 3"
        '
        'lstMotor3
        '
        Me.lstMotor3.BackColor = System.Drawing.Color.Transparent
        Me.lstMotor3.LedWidth = 80
        Me.lstMotor3.Location = New System.Drawing.Point(80, 1)
        Me.lstMotor3.Name = "lstMotor3"
        Me.lstMotor3.NumLeds = 7
        Me.lstMotor3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstMotor3.Size = New System.Drawing.Size(570, 18)
        Me.lstMotor3.TabIndex = 2
        Me.lstMotor3.Text = "LedView1"
        Me.lstMotor3.Value = 0
        Me.lstMotor3.VerticalSpacing = 4
        '
        'pnlMotor2
        '
        Me.pnlMotor2.Controls.Add(Me.Label10)
        Me.pnlMotor2.Controls.Add(Me.lstMotor2)
        Me.pnlMotor2.Location = New System.Drawing.Point(3, 38)
        Me.pnlMotor2.Name = "pnlMotor2"
        Me.pnlMotor2.Size = New System.Drawing.Size(650, 20)
        Me.pnlMotor2.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Motor 2"
        '
        'lstMotor2
        '
        Me.lstMotor2.BackColor = System.Drawing.Color.Transparent
        Me.lstMotor2.LedWidth = 80
        Me.lstMotor2.Location = New System.Drawing.Point(80, 1)
        Me.lstMotor2.Name = "lstMotor2"
        Me.lstMotor2.NumLeds = 7
        Me.lstMotor2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstMotor2.Size = New System.Drawing.Size(570, 18)
        Me.lstMotor2.TabIndex = 1
        Me.lstMotor2.Text = "LedView1"
        Me.lstMotor2.Value = 0
        Me.lstMotor2.VerticalSpacing = 4
        '
        'pnlMotor1
        '
        Me.pnlMotor1.Controls.Add(Me.Label2)
        Me.pnlMotor1.Controls.Add(Me.lstMotor1)
        Me.pnlMotor1.Location = New System.Drawing.Point(3, 16)
        Me.pnlMotor1.Name = "pnlMotor1"
        Me.pnlMotor1.Size = New System.Drawing.Size(650, 20)
        Me.pnlMotor1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Motor 1"
        '
        'lstMotor1
        '
        Me.lstMotor1.BackColor = System.Drawing.Color.Transparent
        Me.lstMotor1.LedWidth = 80
        Me.lstMotor1.Location = New System.Drawing.Point(80, 1)
        Me.lstMotor1.Name = "lstMotor1"
        Me.lstMotor1.NumLeds = 7
        Me.lstMotor1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstMotor1.Size = New System.Drawing.Size(570, 18)
        Me.lstMotor1.TabIndex = 0
        Me.lstMotor1.Text = "LedView1"
        Me.lstMotor1.Value = 0
        Me.lstMotor1.VerticalSpacing = 4
        '
        'RCB200DOutputs
        '
        Me.RCB200DOutputs.Controls.Add(Me.lstDigitalOutputs)
        Me.RCB200DOutputs.Location = New System.Drawing.Point(662, 208)
        Me.RCB200DOutputs.Name = "RCB200DOutputs"
        Me.RCB200DOutputs.Size = New System.Drawing.Size(330, 72)
        Me.RCB200DOutputs.TabIndex = 13
        Me.RCB200DOutputs.TabStop = False
        '
        'lstDigitalOutputs
        '
        Me.lstDigitalOutputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDigitalOutputs.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        Me.lstDigitalOutputs.ItemsCount = 8
        Me.lstDigitalOutputs.Location = New System.Drawing.Point(3, 16)
        Me.lstDigitalOutputs.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.lstDigitalOutputs.Name = "lstDigitalOutputs"
        Me.lstDigitalOutputs.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstDigitalOutputs.Size = New System.Drawing.Size(324, 53)
        Me.lstDigitalOutputs.TabIndex = 0
        Me.lstDigitalOutputs.Value = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(656, 54)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'lstStatus
        '
        Me.lstStatus.BackColor = System.Drawing.Color.Transparent
        Me.lstStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStatus.LedWidth = 80
        Me.lstStatus.Location = New System.Drawing.Point(3, 13)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.NumLeds = 16
        Me.lstStatus.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstStatus.Size = New System.Drawing.Size(650, 38)
        Me.lstStatus.TabIndex = 0
        Me.lstStatus.Text = "LedView1"
        Me.lstStatus.Value = 0
        Me.lstStatus.VerticalSpacing = 4
        '
        'chkFault
        '
        Me.chkFault.AutoSize = True
        Me.chkFault.Checked = True
        Me.chkFault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFault.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkFault.Location = New System.Drawing.Point(10, 144)
        Me.chkFault.Name = "chkFault"
        Me.chkFault.Size = New System.Drawing.Size(50, 17)
        Me.chkFault.TabIndex = 4
        Me.chkFault.Text = "Fault"
        Me.chkFault.UseVisualStyleBackColor = True
        '
        'RCB200AInputs
        '
        Me.RCB200AInputs.Controls.Add(Me.lstAnalogInputs)
        Me.RCB200AInputs.Location = New System.Drawing.Point(662, 3)
        Me.RCB200AInputs.Name = "RCB200AInputs"
        Me.RCB200AInputs.Size = New System.Drawing.Size(162, 191)
        Me.RCB200AInputs.TabIndex = 9
        Me.RCB200AInputs.TabStop = False
        '
        'lstAnalogInputs
        '
        Me.lstAnalogInputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAnalogInputs.ItemsCount = 14
        Me.lstAnalogInputs.Location = New System.Drawing.Point(3, 16)
        Me.lstAnalogInputs.Name = "lstAnalogInputs"
        Me.lstAnalogInputs.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lstAnalogInputs.Size = New System.Drawing.Size(156, 172)
        Me.lstAnalogInputs.TabIndex = 0
        '
        'RCB200DInputs
        '
        Me.RCB200DInputs.Controls.Add(Me.lstDigitalInputs)
        Me.RCB200DInputs.Location = New System.Drawing.Point(3, 201)
        Me.RCB200DInputs.Name = "RCB200DInputs"
        Me.RCB200DInputs.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RCB200DInputs.Size = New System.Drawing.Size(656, 79)
        Me.RCB200DInputs.TabIndex = 7
        Me.RCB200DInputs.TabStop = False
        '
        'lstDigitalInputs
        '
        Me.lstDigitalInputs.BackColor = System.Drawing.Color.Transparent
        Me.lstDigitalInputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDigitalInputs.LedWidth = 80
        Me.lstDigitalInputs.Location = New System.Drawing.Point(3, 13)
        Me.lstDigitalInputs.Name = "lstDigitalInputs"
        Me.lstDigitalInputs.NumLeds = 20
        Me.lstDigitalInputs.Padding = New System.Windows.Forms.Padding(10, 3, 0, 0)
        Me.lstDigitalInputs.Size = New System.Drawing.Size(650, 63)
        Me.lstDigitalInputs.TabIndex = 0
        Me.lstDigitalInputs.Text = "LedView1"
        Me.lstDigitalInputs.Value = 0
        Me.lstDigitalInputs.VerticalSpacing = 5
        '
        'PulseBoxR2
        '
        Me.PulseBoxR2.Controls.Add(Me.lstPulseInputs)
        Me.PulseBoxR2.Location = New System.Drawing.Point(830, 3)
        Me.PulseBoxR2.Name = "PulseBoxR2"
        Me.PulseBoxR2.Size = New System.Drawing.Size(162, 191)
        Me.PulseBoxR2.TabIndex = 11
        Me.PulseBoxR2.TabStop = False
        '
        'lstPulseInputs
        '
        Me.lstPulseInputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPulseInputs.ItemsCount = 14
        Me.lstPulseInputs.Location = New System.Drawing.Point(3, 16)
        Me.lstPulseInputs.Name = "lstPulseInputs"
        Me.lstPulseInputs.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lstPulseInputs.Size = New System.Drawing.Size(156, 172)
        Me.lstPulseInputs.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lstFault)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 146)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(656, 54)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'lstFault
        '
        Me.lstFault.BackColor = System.Drawing.Color.Transparent
        Me.lstFault.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFault.LedWidth = 80
        Me.lstFault.Location = New System.Drawing.Point(3, 13)
        Me.lstFault.Name = "lstFault"
        Me.lstFault.NumLeds = 16
        Me.lstFault.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lstFault.Size = New System.Drawing.Size(650, 38)
        Me.lstFault.TabIndex = 0
        Me.lstFault.Text = "LedView1"
        Me.lstFault.Value = 0
        Me.lstFault.VerticalSpacing = 4
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSend5)
        Me.GroupBox4.Controls.Add(Me.txtSend4)
        Me.GroupBox4.Controls.Add(Me.btnViewConsole)
        Me.GroupBox4.Controls.Add(Me.btnSend5)
        Me.GroupBox4.Controls.Add(Me.txtSend2)
        Me.GroupBox4.Controls.Add(Me.btnSend4)
        Me.GroupBox4.Controls.Add(Me.btnSend2)
        Me.GroupBox4.Controls.Add(Me.txtSend3)
        Me.GroupBox4.Controls.Add(Me.btnSend3)
        Me.GroupBox4.Controls.Add(Me.txtSend1)
        Me.GroupBox4.Controls.Add(Me.btnSend1)
        Me.GroupBox4.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox4.Location = New System.Drawing.Point(3, 667)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(989, 39)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Manual"
        '
        'txtSend5
        '
        Me.txtSend5.AcceptsReturn = True
        Me.txtSend5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSend5.ForeColor = System.Drawing.Color.Black
        Me.txtSend5.Location = New System.Drawing.Point(711, 14)
        Me.txtSend5.MinimumSize = New System.Drawing.Size(120, 21)
        Me.txtSend5.Name = "txtSend5"
        Me.txtSend5.Size = New System.Drawing.Size(120, 20)
        Me.txtSend5.TabIndex = 8
        '
        'txtSend4
        '
        Me.txtSend4.AcceptsReturn = True
        Me.txtSend4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSend4.ForeColor = System.Drawing.Color.Black
        Me.txtSend4.Location = New System.Drawing.Point(535, 14)
        Me.txtSend4.MinimumSize = New System.Drawing.Size(120, 21)
        Me.txtSend4.Name = "txtSend4"
        Me.txtSend4.Size = New System.Drawing.Size(120, 20)
        Me.txtSend4.TabIndex = 6
        '
        'btnViewConsole
        '
        Me.btnViewConsole.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnViewConsole.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnViewConsole.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnViewConsole.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewConsole.ForeColor = System.Drawing.Color.Black
        Me.btnViewConsole.Location = New System.Drawing.Point(891, 14)
        Me.btnViewConsole.Name = "btnViewConsole"
        Me.btnViewConsole.Size = New System.Drawing.Size(84, 21)
        Me.btnViewConsole.TabIndex = 10
        Me.btnViewConsole.Text = "View Console"
        Me.btnViewConsole.UseVisualStyleBackColor = True
        '
        'btnSend5
        '
        Me.btnSend5.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSend5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend5.ForeColor = System.Drawing.Color.Black
        Me.btnSend5.Location = New System.Drawing.Point(832, 14)
        Me.btnSend5.Name = "btnSend5"
        Me.btnSend5.Size = New System.Drawing.Size(50, 21)
        Me.btnSend5.TabIndex = 9
        Me.btnSend5.Text = "Send"
        Me.btnSend5.UseVisualStyleBackColor = True
        '
        'txtSend2
        '
        Me.txtSend2.AcceptsReturn = True
        Me.txtSend2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSend2.ForeColor = System.Drawing.Color.Black
        Me.txtSend2.Location = New System.Drawing.Point(183, 14)
        Me.txtSend2.MinimumSize = New System.Drawing.Size(120, 21)
        Me.txtSend2.Name = "txtSend2"
        Me.txtSend2.Size = New System.Drawing.Size(120, 20)
        Me.txtSend2.TabIndex = 2
        '
        'btnSend4
        '
        Me.btnSend4.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSend4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend4.ForeColor = System.Drawing.Color.Black
        Me.btnSend4.Location = New System.Drawing.Point(656, 14)
        Me.btnSend4.Name = "btnSend4"
        Me.btnSend4.Size = New System.Drawing.Size(50, 21)
        Me.btnSend4.TabIndex = 7
        Me.btnSend4.Text = "Send"
        Me.btnSend4.UseVisualStyleBackColor = True
        '
        'btnSend2
        '
        Me.btnSend2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSend2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend2.ForeColor = System.Drawing.Color.Black
        Me.btnSend2.Location = New System.Drawing.Point(304, 14)
        Me.btnSend2.Name = "btnSend2"
        Me.btnSend2.Size = New System.Drawing.Size(50, 21)
        Me.btnSend2.TabIndex = 3
        Me.btnSend2.Text = "Send"
        Me.btnSend2.UseVisualStyleBackColor = True
        '
        'txtSend3
        '
        Me.txtSend3.AcceptsReturn = True
        Me.txtSend3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSend3.ForeColor = System.Drawing.Color.Black
        Me.txtSend3.Location = New System.Drawing.Point(359, 14)
        Me.txtSend3.MinimumSize = New System.Drawing.Size(120, 21)
        Me.txtSend3.Name = "txtSend3"
        Me.txtSend3.Size = New System.Drawing.Size(120, 20)
        Me.txtSend3.TabIndex = 4
        '
        'btnSend3
        '
        Me.btnSend3.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSend3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend3.ForeColor = System.Drawing.Color.Black
        Me.btnSend3.Location = New System.Drawing.Point(480, 14)
        Me.btnSend3.Name = "btnSend3"
        Me.btnSend3.Size = New System.Drawing.Size(50, 21)
        Me.btnSend3.TabIndex = 5
        Me.btnSend3.Text = "Send"
        Me.btnSend3.UseVisualStyleBackColor = True
        '
        'txtSend1
        '
        Me.txtSend1.AcceptsReturn = True
        Me.txtSend1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSend1.ForeColor = System.Drawing.Color.Black
        Me.txtSend1.Location = New System.Drawing.Point(7, 14)
        Me.txtSend1.MinimumSize = New System.Drawing.Size(120, 21)
        Me.txtSend1.Name = "txtSend1"
        Me.txtSend1.Size = New System.Drawing.Size(120, 20)
        Me.txtSend1.TabIndex = 0
        '
        'btnSend1
        '
        Me.btnSend1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSend1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSend1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend1.ForeColor = System.Drawing.Color.Black
        Me.btnSend1.Location = New System.Drawing.Point(128, 14)
        Me.btnSend1.Name = "btnSend1"
        Me.btnSend1.Size = New System.Drawing.Size(50, 21)
        Me.btnSend1.TabIndex = 1
        Me.btnSend1.Text = "Send"
        Me.btnSend1.UseVisualStyleBackColor = True
        '
        'R2CommandBox
        '
        Me.R2CommandBox.Controls.Add(Me.GroupBox2)
        Me.R2CommandBox.Controls.Add(Me.chkJoin)
        Me.R2CommandBox.Controls.Add(Me.chkR2S1Mute)
        Me.R2CommandBox.Controls.Add(Me.btnR2S3Plus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S2Plus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S1Plus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S3PlusPlus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S2PlusPlus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S1PlusPlus)
        Me.R2CommandBox.Controls.Add(Me.txtR2S3Value)
        Me.R2CommandBox.Controls.Add(Me.txtR2S2Value)
        Me.R2CommandBox.Controls.Add(Me.txtR2S1Value)
        Me.R2CommandBox.Controls.Add(Me.btnR2S3MinusMinus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S2MinusMinus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S1MinusMinus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S3Stop)
        Me.R2CommandBox.Controls.Add(Me.btnR2S2Stop)
        Me.R2CommandBox.Controls.Add(Me.btnR2S3Minus)
        Me.R2CommandBox.Controls.Add(Me.btnR2S1Stop)
        Me.R2CommandBox.Controls.Add(Me.btnR2S2Minus)
        Me.R2CommandBox.Controls.Add(Me.trkR2S3)
        Me.R2CommandBox.Controls.Add(Me.btnR2S1Minus)
        Me.R2CommandBox.Controls.Add(Me.trkR2S2)
        Me.R2CommandBox.Controls.Add(Me.trkR2S1)
        Me.R2CommandBox.ForeColor = System.Drawing.Color.SteelBlue
        Me.R2CommandBox.Location = New System.Drawing.Point(3, 286)
        Me.R2CommandBox.Name = "R2CommandBox"
        Me.R2CommandBox.Size = New System.Drawing.Size(989, 85)
        Me.R2CommandBox.TabIndex = 1
        Me.R2CommandBox.TabStop = False
        Me.R2CommandBox.Text = "Command"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnConfigJoystick)
        Me.GroupBox2.Controls.Add(Me.chkEnableJoystick)
        Me.GroupBox2.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox2.Location = New System.Drawing.Point(889, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(94, 72)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Joystick"
        '
        'btnConfigJoystick
        '
        Me.btnConfigJoystick.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnConfigJoystick.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnConfigJoystick.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnConfigJoystick.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigJoystick.ForeColor = System.Drawing.Color.Black
        Me.btnConfigJoystick.Location = New System.Drawing.Point(6, 40)
        Me.btnConfigJoystick.Name = "btnConfigJoystick"
        Me.btnConfigJoystick.Size = New System.Drawing.Size(75, 23)
        Me.btnConfigJoystick.TabIndex = 1
        Me.btnConfigJoystick.Text = "Config..."
        Me.btnConfigJoystick.UseVisualStyleBackColor = True
        '
        'chkEnableJoystick
        '
        Me.chkEnableJoystick.AutoSize = True
        Me.chkEnableJoystick.ForeColor = System.Drawing.Color.Black
        Me.chkEnableJoystick.Location = New System.Drawing.Point(6, 19)
        Me.chkEnableJoystick.Name = "chkEnableJoystick"
        Me.chkEnableJoystick.Size = New System.Drawing.Size(58, 17)
        Me.chkEnableJoystick.TabIndex = 0
        Me.chkEnableJoystick.Text = "Enable"
        Me.chkEnableJoystick.UseVisualStyleBackColor = True
        '
        'chkJoin
        '
        Me.chkJoin.AutoSize = True
        Me.chkJoin.ForeColor = System.Drawing.Color.Black
        Me.chkJoin.Location = New System.Drawing.Point(7, 38)
        Me.chkJoin.Name = "chkJoin"
        Me.chkJoin.Size = New System.Drawing.Size(45, 17)
        Me.chkJoin.TabIndex = 1
        Me.chkJoin.Text = "Join"
        Me.chkJoin.UseVisualStyleBackColor = True
        '
        'chkR2S1Mute
        '
        Me.chkR2S1Mute.AutoSize = True
        Me.chkR2S1Mute.ForeColor = System.Drawing.Color.Black
        Me.chkR2S1Mute.Location = New System.Drawing.Point(7, 17)
        Me.chkR2S1Mute.Name = "chkR2S1Mute"
        Me.chkR2S1Mute.Size = New System.Drawing.Size(50, 17)
        Me.chkR2S1Mute.TabIndex = 0
        Me.chkR2S1Mute.Text = "Mute"
        Me.chkR2S1Mute.UseVisualStyleBackColor = True
        '
        'btnR2S3Plus
        '
        Me.btnR2S3Plus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S3Plus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S3Plus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Plus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Plus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S3Plus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnR2S3Plus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S3Plus.Location = New System.Drawing.Point(749, 59)
        Me.btnR2S3Plus.Name = "btnR2S3Plus"
        Me.btnR2S3Plus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S3Plus.TabIndex = 20
        Me.btnR2S3Plus.Tag = ""
        Me.btnR2S3Plus.Text = "+"
        Me.btnR2S3Plus.UseVisualStyleBackColor = True
        '
        'btnR2S2Plus
        '
        Me.btnR2S2Plus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S2Plus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S2Plus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Plus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Plus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S2Plus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnR2S2Plus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S2Plus.Location = New System.Drawing.Point(749, 35)
        Me.btnR2S2Plus.Name = "btnR2S2Plus"
        Me.btnR2S2Plus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S2Plus.TabIndex = 13
        Me.btnR2S2Plus.Tag = ""
        Me.btnR2S2Plus.Text = "+"
        Me.btnR2S2Plus.UseVisualStyleBackColor = True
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
        Me.btnR2S1Plus.Location = New System.Drawing.Point(749, 11)
        Me.btnR2S1Plus.Name = "btnR2S1Plus"
        Me.btnR2S1Plus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1Plus.TabIndex = 6
        Me.btnR2S1Plus.Text = "+"
        Me.btnR2S1Plus.UseVisualStyleBackColor = True
        '
        'btnR2S3PlusPlus
        '
        Me.btnR2S3PlusPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S3PlusPlus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S3PlusPlus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3PlusPlus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3PlusPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S3PlusPlus.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.btnR2S3PlusPlus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S3PlusPlus.Location = New System.Drawing.Point(780, 59)
        Me.btnR2S3PlusPlus.Name = "btnR2S3PlusPlus"
        Me.btnR2S3PlusPlus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S3PlusPlus.TabIndex = 21
        Me.btnR2S3PlusPlus.Text = "++"
        Me.btnR2S3PlusPlus.UseVisualStyleBackColor = True
        '
        'btnR2S2PlusPlus
        '
        Me.btnR2S2PlusPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S2PlusPlus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S2PlusPlus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2PlusPlus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2PlusPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S2PlusPlus.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.btnR2S2PlusPlus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S2PlusPlus.Location = New System.Drawing.Point(780, 35)
        Me.btnR2S2PlusPlus.Name = "btnR2S2PlusPlus"
        Me.btnR2S2PlusPlus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S2PlusPlus.TabIndex = 14
        Me.btnR2S2PlusPlus.Text = "++"
        Me.btnR2S2PlusPlus.UseVisualStyleBackColor = True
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
        Me.btnR2S1PlusPlus.Location = New System.Drawing.Point(780, 11)
        Me.btnR2S1PlusPlus.Name = "btnR2S1PlusPlus"
        Me.btnR2S1PlusPlus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1PlusPlus.TabIndex = 7
        Me.btnR2S1PlusPlus.Text = "++"
        Me.btnR2S1PlusPlus.UseVisualStyleBackColor = True
        '
        'txtR2S3Value
        '
        Me.txtR2S3Value.ForeColor = System.Drawing.Color.Black
        Me.txtR2S3Value.Location = New System.Drawing.Point(67, 60)
        Me.txtR2S3Value.Name = "txtR2S3Value"
        Me.txtR2S3Value.Size = New System.Drawing.Size(43, 20)
        Me.txtR2S3Value.TabIndex = 16
        '
        'txtR2S2Value
        '
        Me.txtR2S2Value.ForeColor = System.Drawing.Color.Black
        Me.txtR2S2Value.Location = New System.Drawing.Point(67, 36)
        Me.txtR2S2Value.Name = "txtR2S2Value"
        Me.txtR2S2Value.Size = New System.Drawing.Size(43, 20)
        Me.txtR2S2Value.TabIndex = 9
        '
        'txtR2S1Value
        '
        Me.txtR2S1Value.ForeColor = System.Drawing.Color.Black
        Me.txtR2S1Value.Location = New System.Drawing.Point(67, 12)
        Me.txtR2S1Value.Name = "txtR2S1Value"
        Me.txtR2S1Value.Size = New System.Drawing.Size(43, 20)
        Me.txtR2S1Value.TabIndex = 2
        '
        'btnR2S3MinusMinus
        '
        Me.btnR2S3MinusMinus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S3MinusMinus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3MinusMinus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3MinusMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S3MinusMinus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S3MinusMinus.Location = New System.Drawing.Point(116, 59)
        Me.btnR2S3MinusMinus.Name = "btnR2S3MinusMinus"
        Me.btnR2S3MinusMinus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S3MinusMinus.TabIndex = 17
        Me.btnR2S3MinusMinus.Text = "- -"
        Me.btnR2S3MinusMinus.UseVisualStyleBackColor = True
        '
        'btnR2S2MinusMinus
        '
        Me.btnR2S2MinusMinus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S2MinusMinus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2MinusMinus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2MinusMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S2MinusMinus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S2MinusMinus.Location = New System.Drawing.Point(116, 35)
        Me.btnR2S2MinusMinus.Name = "btnR2S2MinusMinus"
        Me.btnR2S2MinusMinus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S2MinusMinus.TabIndex = 10
        Me.btnR2S2MinusMinus.Text = "- -"
        Me.btnR2S2MinusMinus.UseVisualStyleBackColor = True
        '
        'btnR2S1MinusMinus
        '
        Me.btnR2S1MinusMinus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1MinusMinus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1MinusMinus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1MinusMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1MinusMinus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1MinusMinus.Location = New System.Drawing.Point(116, 11)
        Me.btnR2S1MinusMinus.Name = "btnR2S1MinusMinus"
        Me.btnR2S1MinusMinus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1MinusMinus.TabIndex = 3
        Me.btnR2S1MinusMinus.Text = "- -"
        Me.btnR2S1MinusMinus.UseVisualStyleBackColor = True
        '
        'btnR2S3Stop
        '
        Me.btnR2S3Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S3Stop.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S3Stop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Stop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Stop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S3Stop.ForeColor = System.Drawing.Color.Black
        Me.btnR2S3Stop.Location = New System.Drawing.Point(816, 59)
        Me.btnR2S3Stop.Name = "btnR2S3Stop"
        Me.btnR2S3Stop.Size = New System.Drawing.Size(61, 22)
        Me.btnR2S3Stop.TabIndex = 22
        Me.btnR2S3Stop.Text = "Stop"
        Me.btnR2S3Stop.UseVisualStyleBackColor = True
        '
        'btnR2S2Stop
        '
        Me.btnR2S2Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S2Stop.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S2Stop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Stop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Stop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S2Stop.ForeColor = System.Drawing.Color.Black
        Me.btnR2S2Stop.Location = New System.Drawing.Point(816, 35)
        Me.btnR2S2Stop.Name = "btnR2S2Stop"
        Me.btnR2S2Stop.Size = New System.Drawing.Size(61, 22)
        Me.btnR2S2Stop.TabIndex = 15
        Me.btnR2S2Stop.Text = "Stop"
        Me.btnR2S2Stop.UseVisualStyleBackColor = True
        '
        'btnR2S3Minus
        '
        Me.btnR2S3Minus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S3Minus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Minus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S3Minus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S3Minus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S3Minus.Location = New System.Drawing.Point(147, 59)
        Me.btnR2S3Minus.Name = "btnR2S3Minus"
        Me.btnR2S3Minus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S3Minus.TabIndex = 18
        Me.btnR2S3Minus.Text = "-"
        Me.btnR2S3Minus.UseVisualStyleBackColor = True
        '
        'btnR2S1Stop
        '
        Me.btnR2S1Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnR2S1Stop.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1Stop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Stop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Stop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1Stop.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1Stop.Location = New System.Drawing.Point(816, 11)
        Me.btnR2S1Stop.Name = "btnR2S1Stop"
        Me.btnR2S1Stop.Size = New System.Drawing.Size(61, 22)
        Me.btnR2S1Stop.TabIndex = 8
        Me.btnR2S1Stop.Text = "Stop"
        Me.btnR2S1Stop.UseVisualStyleBackColor = True
        '
        'btnR2S2Minus
        '
        Me.btnR2S2Minus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S2Minus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Minus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S2Minus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S2Minus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S2Minus.Location = New System.Drawing.Point(147, 35)
        Me.btnR2S2Minus.Name = "btnR2S2Minus"
        Me.btnR2S2Minus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S2Minus.TabIndex = 11
        Me.btnR2S2Minus.Text = "-"
        Me.btnR2S2Minus.UseVisualStyleBackColor = True
        '
        'trkR2S3
        '
        Me.trkR2S3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkR2S3.AutoSize = False
        Me.trkR2S3.LargeChange = 10
        Me.trkR2S3.Location = New System.Drawing.Point(183, 59)
        Me.trkR2S3.Maximum = 1000
        Me.trkR2S3.Minimum = -1000
        Me.trkR2S3.Name = "trkR2S3"
        Me.trkR2S3.Size = New System.Drawing.Size(560, 22)
        Me.trkR2S3.TabIndex = 19
        Me.trkR2S3.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkR2S3.Value = -1000
        '
        'btnR2S1Minus
        '
        Me.btnR2S1Minus.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnR2S1Minus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Minus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnR2S1Minus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR2S1Minus.ForeColor = System.Drawing.Color.Black
        Me.btnR2S1Minus.Location = New System.Drawing.Point(147, 11)
        Me.btnR2S1Minus.Name = "btnR2S1Minus"
        Me.btnR2S1Minus.Size = New System.Drawing.Size(30, 22)
        Me.btnR2S1Minus.TabIndex = 4
        Me.btnR2S1Minus.Text = "-"
        Me.btnR2S1Minus.UseVisualStyleBackColor = True
        '
        'trkR2S2
        '
        Me.trkR2S2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkR2S2.AutoSize = False
        Me.trkR2S2.LargeChange = 10
        Me.trkR2S2.Location = New System.Drawing.Point(183, 35)
        Me.trkR2S2.Maximum = 1000
        Me.trkR2S2.Minimum = -1000
        Me.trkR2S2.Name = "trkR2S2"
        Me.trkR2S2.Size = New System.Drawing.Size(560, 22)
        Me.trkR2S2.TabIndex = 12
        Me.trkR2S2.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkR2S2.Value = -1000
        '
        'trkR2S1
        '
        Me.trkR2S1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkR2S1.AutoSize = False
        Me.trkR2S1.LargeChange = 10
        Me.trkR2S1.Location = New System.Drawing.Point(183, 11)
        Me.trkR2S1.Maximum = 1000
        Me.trkR2S1.Name = "trkR2S1"
        Me.trkR2S1.Size = New System.Drawing.Size(560, 22)
        Me.trkR2S1.TabIndex = 5
        Me.trkR2S1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'ChartBox
        '
        Me.ChartBox.Controls.Add(Me.pnlR2FeederContainer)
        Me.ChartBox.Controls.Add(Me.pnlR2ChartContainer)
        Me.ChartBox.ForeColor = System.Drawing.Color.SteelBlue
        Me.ChartBox.Location = New System.Drawing.Point(3, 370)
        Me.ChartBox.Name = "ChartBox"
        Me.ChartBox.Size = New System.Drawing.Size(989, 297)
        Me.ChartBox.TabIndex = 2
        Me.ChartBox.TabStop = False
        Me.ChartBox.Text = "Capture"
        '
        'pnlR2FeederContainer
        '
        Me.pnlR2FeederContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left)), System.Windows.Forms.AnchorStyles)
        Me.pnlR2FeederContainer.Controls.Add(Me.chartFeeder)
        Me.pnlR2FeederContainer.Location = New System.Drawing.Point(628, 10)
        Me.pnlR2FeederContainer.Name = "pnlR2FeederContainer"
        Me.pnlR2FeederContainer.Size = New System.Drawing.Size(355, 284)
        Me.pnlR2FeederContainer.TabIndex = 1

    End Sub

End Class
