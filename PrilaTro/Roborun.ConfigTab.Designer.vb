Partial Class Roborun
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim nodeCommands As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePriorities As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePriority1 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePriority2 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePriority3 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeCommandSafety As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeRS232Safety As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeRS232Watchdog As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePulseSafety As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeKeepPulseWithinMinMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAnalogSafety As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAnalogSafetyCenterToStart As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAnalogSafetyKeepWithinMinMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDins As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin1 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin1Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin1Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin2 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin2Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin2Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin3 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin3Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin3Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin4 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin4Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin4Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin5 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin5Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin5Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin6 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin6Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin6Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin7 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin7Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin7Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin8 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin8Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin8Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin9 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin9Polarity As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDin9Action As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDouts As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDout1 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDout1Trigger As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDout2 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeDout2Trigger As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAins As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin1ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin2ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin3ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodeAin4ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePins As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin1ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin2ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin3ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin4ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5 As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Use As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Mode As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Min As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Center As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Max As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Range As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5Linear As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5DeadBand As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5ActionOnMin As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim nodePin5ActionOnMax As LidorSystems.IntegralUI.Lists.TreeNode = New LidorSystems.IntegralUI.Lists.TreeNode
        Dim itemColorStyle3 As LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle = New LidorSystems.IntegralUI.Lists.Style.ListItemColorStyle
        Dim layerWatermarkStyle1 As LidorSystems.IntegralUI.Style.WatermarkImage = New LidorSystems.IntegralUI.Style.WatermarkImage
        nodePriority1.TagString = "370;Priority 1: %Control%;Priority 1: <u>%ControlText%</u>;NodeComboBox;COMMAND_PRIOR" & _
            "ITY;0;0;121"
        nodePriority1.Text = "Priority 1"
        nodePriority2.TagString = "371;Priority 2: %Control%;Priority 2: <u>%ControlText%</u>;NodeComboBox;COMMAND_PRIOR" & _
            "ITY;1;0;121"
        nodePriority2.Text = "Priority 2"
        nodePriority3.TagString = "372;Priority 3: %Control%;Priority 3: <u>%ControlText%</u>;NodeComboBox;COMMAND_PRIOR" & _
            "ITY;3;0;121"
        nodePriority3.Text = "Priority 3"
        nodePriorities.Nodes.AddRange(New Object() {nodePriority1, nodePriority2, nodePriority3})
        nodePriorities.Text = "Command Priorities"
        nodeRS232Watchdog.TagString = "380;Watchdog (s): %Control%;Watchdog (s): <u>%ControlText%</u>;NodeTextBox;NoLookup;0" & _
            ";255;131"
        nodeRS232Watchdog.Text = "Watchdog (s)"
        nodeRS232Safety.Nodes.AddRange(New Object() {nodeRS232Watchdog})
        nodeRS232Safety.Text = "RS232 Safety"
        nodeKeepPulseWithinMinMax.TagString = "381;Keep within Min/Max: %Control%;Keep within Min/Max: <u>%ControlText%</u>;NodeCom" & _
            "boBox;ENABLE_DISABLE;1;0;121"
        nodeKeepPulseWithinMinMax.Text = "Keep within Min/Max"
        nodePulseSafety.Nodes.AddRange(New Object() {nodeKeepPulseWithinMinMax})
        nodePulseSafety.Text = "Pulse Safety"
        nodeAnalogSafetyCenterToStart.TagString = "382;Center to Start: %Control%;Center to Start: <u>%ControlText%</u>;NodeComboBox;EN" & _
            "ABLE_DISABLE;1;0;121"
        nodeAnalogSafetyCenterToStart.Text = "Center to Start"
        nodeAnalogSafetyKeepWithinMinMax.TagString = "383;Keep within Min/Max: %Control%;Keep within Min/Max: <u>%ControlText%</u>;NodeCom" & _
            "boBox;ENABLE_DISABLE;1;0;121"
        nodeAnalogSafetyKeepWithinMinMax.Text = "Keep within Min/Max"
        nodeAnalogSafety.Nodes.AddRange(New Object() {nodeAnalogSafetyCenterToStart, nodeAnalogSafetyKeepWithinMinMax})
        nodeAnalogSafety.Text = "Analog Safety"
        nodeCommandSafety.Nodes.AddRange(New Object() {nodeRS232Safety, nodePulseSafety, nodeAnalogSafety})
        nodeCommandSafety.Text = "Command Safety"
        nodeCommands.Nodes.AddRange(New Object() {nodePriorities, nodeCommandSafety})
        nodeCommands.Text = "Commands"
        nodeDin1Polarity.TagString = "0;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;121"
        nodeDin1Polarity.Text = "Active Level"
        nodeDin1Action.TagString = "40;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin1Action.Text = "Action"
        nodeDin1.Nodes.AddRange(New Object() {nodeDin1Polarity, nodeDin1Action})
        nodeDin1.Text = "DIN1"
        nodeDin2Polarity.TagString = "1;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin2Polarity.Text = "Active Level"
        nodeDin2Action.TagString = "41;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin2Action.Text = "Action"
        nodeDin2.Nodes.AddRange(New Object() {nodeDin2Polarity, nodeDin2Action})
        nodeDin2.Text = "DIN2"
        nodeDin3Polarity.TagString = "2;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin3Polarity.Text = "Active Level"
        nodeDin3Action.TagString = "42;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin3Action.Text = "Action"
        nodeDin3.Nodes.AddRange(New Object() {nodeDin3Polarity, nodeDin3Action})
        nodeDin3.Text = "DIN3"
        nodeDin4Polarity.TagString = "3;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin4Polarity.Text = "Active Level"
        nodeDin4Action.TagString = "43;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin4Action.Text = "Action"
        nodeDin4.Nodes.AddRange(New Object() {nodeDin4Polarity, nodeDin4Action})
        nodeDin4.Text = "DIN4"
        nodeDin5Polarity.TagString = "4;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin5Polarity.Text = "Active Level"
        nodeDin5Action.TagString = "44;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin5Action.Text = "Action"
        nodeDin5.Nodes.AddRange(New Object() {nodeDin5Polarity, nodeDin5Action})
        nodeDin5.Text = "DIN5"
        nodeDin6Polarity.TagString = "5;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin6Polarity.Text = "Active Level"
        nodeDin6Action.TagString = "45;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin6Action.Text = "Action"
        nodeDin6.Nodes.AddRange(New Object() {nodeDin6Polarity, nodeDin6Action})
        nodeDin6.Text = "DIN6"
        nodeDin7Polarity.TagString = "6;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin7Polarity.Text = "Active Level"
        nodeDin7Action.TagString = "46;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin7Action.Text = "Action"
        nodeDin7.Nodes.AddRange(New Object() {nodeDin7Polarity, nodeDin7Action})
        nodeDin7.Text = "DIN7"
        nodeDin8Polarity.TagString = "7;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin8Polarity.Text = "Active Level"
        nodeDin8Action.TagString = "47;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin8Action.Text = "Action"
        nodeDin8.Nodes.AddRange(New Object() {nodeDin8Polarity, nodeDin8Action})
        nodeDin8.Text = "DIN8"
        nodeDin9Polarity.TagString = "8;Active Level: %Control%;Active Level: <u>%ControlText%</u>;NodeComboBox;DIN_LEVEL;0;0;" & _
            "121"
        nodeDin9Polarity.Text = "Active Level"
        nodeDin9Action.TagString = "48;Action: %Control%;Action: <u>%ControlText%</u>;NodeCheckComboBox;DIN_ACTION;0;0;121;" & _
            "1,2,3,4"
        nodeDin9Action.Text = "Action"
        nodeDin9.Nodes.AddRange(New Object() {nodeDin9Polarity, nodeDin9Action})
        nodeDin9.Text = "DIN9"
        nodeDins.Nodes.AddRange(New Object() {nodeDin1, nodeDin2, nodeDin3, nodeDin4, nodeDin5, nodeDin6, nodeDin7, nodeDin8, nodeDin9})
        nodeDins.Text = "Digital Inputs"
        nodeDout1Trigger.TagString = "80;Activate when: %Control%;Activate when: <u>%ControlText%</u>;NodeComboBox;DOUT_TRIG" & _
            "GER;0;0;121"
        nodeDout1Trigger.Text = "Activate when"
        nodeDout1.Nodes.AddRange(New Object() {nodeDout1Trigger})
        nodeDout1.Text = "DOUT1"
        nodeDout2Trigger.TagString = "81;Activate when: %Control%;Activate when: <u>%ControlText%</u>;NodeComboBox;DOUT_TRIG" & _
            "GER;0;0;121"
        nodeDout2Trigger.Text = "Activate when"
        nodeDout2.Nodes.AddRange(New Object() {nodeDout2Trigger})
        nodeDout2.Text = "DOUT2"
        nodeDouts.Nodes.AddRange(New Object() {nodeDout1, nodeDout2})
        nodeDouts.Text = "Digital Outputs"
        nodeAin1Use.TagString = "100;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodeAin1Use.Text = "Input Use"
        nodeAin1Mode.TagString = "120;Conversion Type: %Control%;Conversion Type: <u>%ControlText%</u>;NodeComboBox;AIN_MODE" & _
            ";0;0;121"
        nodeAin1Mode.Text = "Conversion Type"
        nodeAin1Min.TagString = "140;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;AIN_MIN;-15000;1500" & _
            "0;131"
        nodeAin1Min.Text = "Input Min"
        nodeAin1Center.TagString = "160;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;AIN_CENTER;-1" & _
            "5000;15000;131"
        nodeAin1Center.Text = "Input Center"
        nodeAin1Max.TagString = "180;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;AIN_MAX;-15000;15000" & _
            ";131"
        nodeAin1Max.Text = "Input Max"
        nodeAin1Range.Nodes.AddRange(New Object() {nodeAin1Min, nodeAin1Center, nodeAin1Max})
        nodeAin1Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;AIN_RANGE;0;5000;122;0/140,160,180"
        nodeAin1Range.Text = "Range"
        nodeAin1Linear.TagString = "200;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodeAin1Linear.Text = "Input Linearity"
        nodeAin1DeadBand.TagString = "220;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodeAin1DeadBand.Text = "Input Deadband"
        nodeAin1ActionOnMin.TagString = "240;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin1ActionOnMin.Text = "Action on Min"
        nodeAin1ActionOnMax.TagString = "260;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin1ActionOnMax.Text = "Action on Max"
        nodeAin1.Nodes.AddRange(New Object() {nodeAin1Use, nodeAin1Mode, nodeAin1Range, nodeAin1Linear, nodeAin1DeadBand, nodeAin1ActionOnMin, nodeAin1ActionOnMax})
        nodeAin1.Text = "AIN1"
        nodeAin2Use.TagString = "101;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodeAin2Use.Text = "Input Use"
        nodeAin2Mode.TagString = "121;Conversion Type: %Control%;Conversion Type: <u>%ControlText%</u>;NodeComboBox;AIN_MODE" & _
            ";0;0;121"
        nodeAin2Mode.Text = "Conversion Type"
        nodeAin2Min.TagString = "141;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;AIN_MIN;-15000;1500" & _
            "0;131"
        nodeAin2Min.Text = "Input Min"
        nodeAin2Center.TagString = "161;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;AIN_CENTER;-1" & _
            "5000;15000;131"
        nodeAin2Center.Text = "Input Center"
        nodeAin2Max.TagString = "181;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;AIN_MAX;-15000;15000" & _
            ";131"
        nodeAin2Max.Text = "Input Max"
        nodeAin2Range.Nodes.AddRange(New Object() {nodeAin2Min, nodeAin2Center, nodeAin2Max})
        nodeAin2Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;AIN_RANGE;0;5000;122;1/141,161,181"
        nodeAin2Range.Text = "Range"
        nodeAin2Linear.TagString = "201;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodeAin2Linear.Text = "Input Linearity"
        nodeAin2DeadBand.TagString = "221;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodeAin2DeadBand.Text = "Input Deadband"
        nodeAin2ActionOnMin.TagString = "241;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin2ActionOnMin.Text = "Action on Min"
        nodeAin2ActionOnMax.TagString = "261;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin2ActionOnMax.Text = "Action on Max"
        nodeAin2.Nodes.AddRange(New Object() {nodeAin2Use, nodeAin2Mode, nodeAin2Range, nodeAin2Linear, nodeAin2DeadBand, nodeAin2ActionOnMin, nodeAin2ActionOnMax})
        nodeAin2.Text = "AIN2"
        nodeAin3Use.TagString = "102;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodeAin3Use.Text = "Input Use"
        nodeAin3Mode.TagString = "122;Conversion Type: %Control%;Conversion Type: <u>%ControlText%</u>;NodeComboBox;AIN_MODE" & _
            ";0;0;121"
        nodeAin3Mode.Text = "Conversion Type"
        nodeAin3Min.TagString = "142;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;AIN_MIN;-15000;1500" & _
            "0;131"
        nodeAin3Min.Text = "Input Min"
        nodeAin3Center.TagString = "162;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;AIN_CENTER;-1" & _
            "5000;15000;131"
        nodeAin3Center.Text = "Input Center"
        nodeAin3Max.TagString = "182;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;AIN_MAX;-15000;15000" & _
            ";131"
        nodeAin3Max.Text = "Input Max"
        nodeAin3Range.Nodes.AddRange(New Object() {nodeAin3Min, nodeAin3Center, nodeAin3Max})
        nodeAin3Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;AIN_RANGE;0;5000;122;2/142,162,182"
        nodeAin3Range.Text = "Range"
        nodeAin3Linear.TagString = "202;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodeAin3Linear.Text = "Input Linearity"
        nodeAin3DeadBand.TagString = "222;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodeAin3DeadBand.Text = "Input Deadband"
        nodeAin3ActionOnMin.TagString = "242;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin3ActionOnMin.Text = "Action on Min"
        nodeAin3ActionOnMax.TagString = "262;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin3ActionOnMax.Text = "Action on Max"
        nodeAin3.Nodes.AddRange(New Object() {nodeAin3Use, nodeAin3Mode, nodeAin3Range, nodeAin3Linear, nodeAin3DeadBand, nodeAin3ActionOnMin, nodeAin3ActionOnMax})
        nodeAin3.Text = "AIN3"
        nodeAin4Use.TagString = "103;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodeAin4Use.Text = "Input Use"
        nodeAin4Mode.TagString = "123;Conversion Type: %Control%;Conversion Type: <u>%ControlText%</u>;NodeComboBox;AIN_MODE" & _
            ";0;0;121"
        nodeAin4Mode.Text = "Conversion Type"
        nodeAin4Min.TagString = "143;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;AIN_MIN;-15000;1500" & _
            "0;131"
        nodeAin4Min.Text = "Input Min"
        nodeAin4Center.TagString = "163;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;AIN_CENTER;-1" & _
            "5000;15000;131"
        nodeAin4Center.Text = "Input Center"
        nodeAin4Max.TagString = "183;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;AIN_MAX;-15000;15000" & _
            ";131"
        nodeAin4Max.Text = "Input Max"
        nodeAin4Range.Nodes.AddRange(New Object() {nodeAin4Min, nodeAin4Center, nodeAin4Max})
        nodeAin4Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;AIN_RANGE;0;5000;122;3/143,163,183"
        nodeAin4Range.Text = "Range"
        nodeAin4Linear.TagString = "203;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodeAin4Linear.Text = "Input Linearity"
        nodeAin4DeadBand.TagString = "223;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodeAin4DeadBand.Text = "Input Deadband"
        nodeAin4ActionOnMin.TagString = "243;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin4ActionOnMin.Text = "Action on Min"
        nodeAin4ActionOnMax.TagString = "263;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodeAin4ActionOnMax.Text = "Action on Max"
        nodeAin4.Nodes.AddRange(New Object() {nodeAin4Use, nodeAin4Mode, nodeAin4Range, nodeAin4Linear, nodeAin4DeadBand, nodeAin4ActionOnMin, nodeAin4ActionOnMax})
        nodeAin4.Text = "AIN4"
        nodeAins.Nodes.AddRange(New Object() {nodeAin1, nodeAin2, nodeAin3, nodeAin4})
        nodeAins.Text = "Analog Inputs"
        nodePin1Use.TagString = "280;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodePin1Use.Text = "Input Use"
        nodePin1Mode.TagString = "290;Capture Type: %Control%;Capture Type: <u>%ControlText%</u>;NodeComboBox;PIN_MODE;0;0;" & _
            "121"
        nodePin1Mode.Text = "Capture Type"
        nodePin1Min.TagString = "300;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;PIN_MIN;10;65000;131"
        nodePin1Min.Text = "Input Min"
        nodePin1Center.TagString = "310;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;PIN_CENTER;10" & _
            ";65000;131"
        nodePin1Center.Text = "Input Center"
        nodePin1Max.TagString = "320;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;PIN_MAX;10;65000;131"
        nodePin1Max.Text = "Input Max"
        nodePin1Range.Nodes.AddRange(New Object() {nodePin1Min, nodePin1Center, nodePin1Max})
        nodePin1Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;PIN_RANGE;0;5000;122;0/300,310,320"
        nodePin1Range.Text = "Range"
        nodePin1Linear.TagString = "330;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodePin1Linear.Text = "Input Linearity"
        nodePin1DeadBand.TagString = "340;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodePin1DeadBand.Text = "Input Deadband"
        nodePin1ActionOnMin.TagString = "350;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin1ActionOnMin.Text = "Action on Min"
        nodePin1ActionOnMax.TagString = "360;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin1ActionOnMax.Text = "Action on Max"
        nodePin1.Nodes.AddRange(New Object() {nodePin1Use, nodePin1Mode, nodePin1Range, nodePin1Linear, nodePin1DeadBand, nodePin1ActionOnMin, nodePin1ActionOnMax})
        nodePin1.Text = "PIN1"
        nodePin2Use.TagString = "281;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodePin2Use.Text = "Input Use"
        nodePin2Mode.TagString = "291;Capture Type: %Control%;Capture Type: <u>%ControlText%</u>;NodeComboBox;PIN_MODE;0;0;" & _
            "121"
        nodePin2Mode.Text = "Capture Type"
        nodePin2Min.TagString = "301;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;PIN_MIN;10;65000;131"
        nodePin2Min.Text = "Input Min"
        nodePin2Center.TagString = "311;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;PIN_CENTER;10" & _
            ";65000;131"
        nodePin2Center.Text = "Input Center"
        nodePin2Max.TagString = "321;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;PIN_MAX;10;65000;131"
        nodePin2Max.Text = "Input Max"
        nodePin2Range.Nodes.AddRange(New Object() {nodePin2Min, nodePin2Center, nodePin2Max})
        nodePin2Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;PIN_RANGE;0;5000;122;1/301,311,321"
        nodePin2Range.Text = "Range"
        nodePin2Linear.TagString = "331;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodePin2Linear.Text = "Input Linearity"
        nodePin2DeadBand.TagString = "341;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodePin2DeadBand.Text = "Input Deadband"
        nodePin2ActionOnMin.TagString = "351;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin2ActionOnMin.Text = "Action on Min"
        nodePin2ActionOnMax.TagString = "361;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin2ActionOnMax.Text = "Action on Max"
        nodePin2.Nodes.AddRange(New Object() {nodePin2Use, nodePin2Mode, nodePin2Range, nodePin2Linear, nodePin2DeadBand, nodePin2ActionOnMin, nodePin2ActionOnMax})
        nodePin2.Text = "PIN2"
        nodePin3Use.TagString = "282;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodePin3Use.Text = "Input Use"
        nodePin3Mode.TagString = "292;Capture Type: %Control%;Capture Type: <u>%ControlText%</u>;NodeComboBox;PIN_MODE;0;0;" & _
            "121"
        nodePin3Mode.Text = "Capture Type"
        nodePin3Min.TagString = "302;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;PIN_MIN;10;65000;131"
        nodePin3Min.Text = "Input Min"
        nodePin3Center.TagString = "312;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;PIN_CENTER;10" & _
            ";65000;131"
        nodePin3Center.Text = "Input Center"
        nodePin3Max.TagString = "322;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;PIN_MAX;10;65000;131"
        nodePin3Max.Text = "Input Max"
        nodePin3Range.Nodes.AddRange(New Object() {nodePin3Min, nodePin3Center, nodePin3Max})
        nodePin3Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;PIN_RANGE;0;5000;122;2/302,312,322"
        nodePin3Range.Text = "Range"
        nodePin3Linear.TagString = "332;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodePin3Linear.Text = "Input Linearity"
        nodePin3DeadBand.TagString = "342;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodePin3DeadBand.Text = "Input Deadband"
        nodePin3ActionOnMin.TagString = "352;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin3ActionOnMin.Text = "Action on Min"
        nodePin3ActionOnMax.TagString = "362;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin3ActionOnMax.Text = "Action on Max"
        nodePin3.Nodes.AddRange(New Object() {nodePin3Use, nodePin3Mode, nodePin3Range, nodePin3Linear, nodePin3DeadBand, nodePin3ActionOnMin, nodePin3ActionOnMax})
        nodePin3.Text = "PIN3"
        nodePin4Use.TagString = "283;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodePin4Use.Text = "Input Use"
        nodePin4Mode.TagString = "293;Capture Type: %Control%;Capture Type: <u>%ControlText%</u>;NodeComboBox;PIN_MODE;0;0;" & _
            "121"
        nodePin4Mode.Text = "Capture Type"
        nodePin4Min.TagString = "303;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;PIN_MIN;10;65000;131"
        nodePin4Min.Text = "Input Min"
        nodePin4Center.TagString = "313;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;PIN_CENTER;10" & _
            ";65000;131"
        nodePin4Center.Text = "Input Center"
        nodePin4Max.TagString = "323;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;PIN_MAX;10;65000;131"
        nodePin4Max.Text = "Input Max"
        nodePin4Range.Nodes.AddRange(New Object() {nodePin4Min, nodePin4Center, nodePin4Max})
        nodePin4Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;PIN_RANGE;0;5000;122;3/303,313,323"
        nodePin4Range.Text = "Range"
        nodePin4Linear.TagString = "333;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodePin4Linear.Text = "Input Linearity"
        nodePin4DeadBand.TagString = "343;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodePin4DeadBand.Text = "Input Deadband"
        nodePin4ActionOnMin.TagString = "353;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin4ActionOnMin.Text = "Action on Min"
        nodePin4ActionOnMax.TagString = "363;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin4ActionOnMax.Text = "Action on Max"
        nodePin4.Nodes.AddRange(New Object() {nodePin4Use, nodePin4Mode, nodePin4Range, nodePin4Linear, nodePin4DeadBand, nodePin4ActionOnMin, nodePin4ActionOnMax})
        nodePin4.Text = "PIN4"
        nodePin5Use.TagString = "284;Input Use: %Control%;Input Use: <u>%ControlText%</u>;NodeCheckComboBox;APIN_USE;0;0;12" & _
            "1;1,2,3,4"
        nodePin5Use.Text = "Input Use"
        nodePin5Mode.TagString = "294;Capture Type: %Control%;Capture Type: <u>%ControlText%</u>;NodeComboBox;PIN_MODE;0;0;" & _
            "121"
        nodePin5Mode.Text = "Capture Type"
        nodePin5Min.TagString = "304;Input Min: %Control%;Input Min: <u>%ControlText%</u>;NodeTextBox;PIN_MIN;10;65000;131"
        nodePin5Min.Text = "Input Min"
        nodePin5Center.TagString = "314;Input Center: %Control%;Input Center: <u>%ControlText%</u>;NodeTextBox;PIN_CENTER;10" & _
            ";65000;131"
        nodePin5Center.Text = "Input Center"
        nodePin5Max.TagString = "324;Input Max: %Control%;Input Max: <u>%ControlText%</u>;NodeTextBox;PIN_MAX;10;65000;131"
        nodePin5Max.Text = "Input Max"
        nodePin5Range.Nodes.AddRange(New Object() {nodePin5Min, nodePin5Center, nodePin5Max})
        nodePin5Range.TagString = "-1;Range: %Control%;Range;NodeRangeEditor;PIN_RANGE;0;5000;122;4/304,314,324"
        nodePin5Range.Text = "Range"
        nodePin5Linear.TagString = "334;Input Linearity: %Control%;Input Linearity: <u>%ControlText%</u>;NodeComboBox;APIN_" & _
            "LIN;0;0;121"
        nodePin5Linear.Text = "Input Linearity"
        nodePin5DeadBand.TagString = "344;Input Deadband: %Control%;Input Deadband: <u>%ControlText%</u>;NodeTextBox;APIN_DBA" & _
            "ND;0;50;131"
        nodePin5DeadBand.Text = "Input Deadband"
        nodePin5ActionOnMin.TagString = "354;Action on Min: %Control%;Action on Min: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin5ActionOnMin.Text = "Action on Min"
        nodePin5ActionOnMax.TagString = "364;Action on Max: %Control%;Action on Max: <u>%ControlText%</u>;NodeCheckComboBox;DI" & _
            "N_ACTION;0;0;121;1,2,3,4"
        nodePin5ActionOnMax.Text = "Action on Max"
        nodePin5.Nodes.AddRange(New Object() {nodePin5Use, nodePin5Mode, nodePin5Range, nodePin5Linear, nodePin5DeadBand, nodePin5ActionOnMin, nodePin5ActionOnMax})
        nodePin5.Text = "PIN5"
        nodePins.Nodes.AddRange(New Object() {nodePin1, nodePin2, nodePin3, nodePin4, nodePin5})
        nodePins.Selected = True
        nodePins.Text = "Pulse Inputs"
        Me.treeControlBoard.Nodes.AddRange(New Object() {nodeCommands, nodeDins, nodeDouts, nodeAins, nodePins})
        itemColorStyle3.FillStyle = LidorSystems.IntegralUI.Style.FillStyle.None
        Me.treeControlBoard.NormalNodeStyle = itemColorStyle3
        Me.treeControlBoard.ShowToolTips = True
        Me.treeControlBoard.Size = New System.Drawing.Size(360, 640)
        Me.treeControlBoard.TabIndex = 1
        Me.treeControlBoard.Text = "TreeView1"
        Me.treeControlBoard.WatermarkImage = layerWatermarkStyle1
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.TabConfig)
        Me.tabMain.Controls.Add(Me.TabRun)
        Me.tabMain.Controls.Add(Me.TabConsole)
        Me.tabMain.Controls.Add(Me.tpDiagnostics)
        Me.tabMain.Controls.Add(Me.tpSyntax)
        Me.tabMain.Controls.Add(Me.tpSdCard)
        Me.tabMain.ItemSize = New System.Drawing.Size(200, 18)
        Me.tabMain.Location = New System.Drawing.Point(5, 71)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Drawing.Point(55, 3)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1024, 735)
        Me.tabMain.TabIndex = 0
        '
        'TabConfig
        '
        Me.TabConfig.BackColor = System.Drawing.Color.White
        Me.TabConfig.Controls.Add(Me.picExpandAll2)
        Me.TabConfig.Controls.Add(Me.picExpandAll1)
        Me.TabConfig.Controls.Add(Me.picCollapseAll2)
        Me.TabConfig.Controls.Add(Me.picCollapseAll1)
        Me.TabConfig.Controls.Add(Me.chkControllerAutoConfigure)
        Me.TabConfig.Controls.Add(Me.btnAddRemoveLock)
        Me.TabConfig.Controls.Add(Me.btnRestoreFactoryDefaults)
        Me.TabConfig.Controls.Add(Me.btnSaveToDisk)
        Me.TabConfig.Controls.Add(Me.btnLoadFromDisk)
        Me.TabConfig.Controls.Add(Me.btnSaveToController)
        Me.TabConfig.Controls.Add(Me.btnLoadFromController)
        Me.TabConfig.Controls.Add(Me.treePowerBoard)
        Me.TabConfig.Controls.Add(Me.Label8)
        Me.TabConfig.Controls.Add(Me.Label5)
        Me.TabConfig.Controls.Add(Me.treeControlBoard)
        Me.TabConfig.Location = New System.Drawing.Point(4, 22)
        Me.TabConfig.Name = "TabConfig"
        Me.TabConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConfig.Size = New System.Drawing.Size(1016, 709)
        Me.TabConfig.TabIndex = 0
        Me.TabConfig.Text = "Configuration"
        '
        'picExpandAll2
        '
        Me.picExpandAll2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picExpandAll2.Image = Global.PrilaTro.My.Resources.Resources.Plus16
        Me.picExpandAll2.Location = New System.Drawing.Point(742, 19)
        Me.picExpandAll2.Name = "picExpandAll2"
        Me.picExpandAll2.Size = New System.Drawing.Size(16, 16)
        Me.picExpandAll2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picExpandAll2.TabIndex = 27
        Me.picExpandAll2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picExpandAll2, "Expand all nodes")
        '
        'picExpandAll1
        '
        Me.picExpandAll1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picExpandAll1.Image = Global.PrilaTro.My.Resources.Resources.Plus16
        Me.picExpandAll1.Location = New System.Drawing.Point(351, 19)
        Me.picExpandAll1.Name = "picExpandAll1"
        Me.picExpandAll1.Size = New System.Drawing.Size(16, 16)
        Me.picExpandAll1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picExpandAll1.TabIndex = 27
        Me.picExpandAll1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picExpandAll1, "Expand all nodes")
        '
        'picCollapseAll2
        '
        Me.picCollapseAll2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCollapseAll2.Image = Global.PrilaTro.My.Resources.Resources.Minus16
        Me.picCollapseAll2.Location = New System.Drawing.Point(764, 19)
        Me.picCollapseAll2.Name = "picCollapseAll2"
        Me.picCollapseAll2.Size = New System.Drawing.Size(16, 16)
        Me.picCollapseAll2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picCollapseAll2.TabIndex = 27
        Me.picCollapseAll2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCollapseAll2, "Collapse all nodes")
        '
        'picCollapseAll1
        '
        Me.picCollapseAll1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCollapseAll1.Image = Global.PrilaTro.My.Resources.Resources.Minus16
        Me.picCollapseAll1.Location = New System.Drawing.Point(373, 19)
        Me.picCollapseAll1.Name = "picCollapseAll1"
        Me.picCollapseAll1.Size = New System.Drawing.Size(16, 16)
        Me.picCollapseAll1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picCollapseAll1.TabIndex = 27
        Me.picCollapseAll1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCollapseAll1, "Collapse all nodes")
        '
        'chkControllerAutoConfigure
        '
        Me.chkControllerAutoConfigure.AutoSize = True
        Me.chkControllerAutoConfigure.Location = New System.Drawing.Point(806, 21)
        Me.chkControllerAutoConfigure.Name = "chkControllerAutoConfigure"
        Me.chkControllerAutoConfigure.Size = New System.Drawing.Size(204, 17)
        Me.chkControllerAutoConfigure.TabIndex = 26
        Me.chkControllerAutoConfigure.Text = "Auto Load Configuration in Controller"
        Me.chkControllerAutoConfigure.UseVisualStyleBackColor = True
        Me.chkControllerAutoConfigure.Visible = False
        '
        'btnAddRemoveLock
        '
        Me.btnAddRemoveLock.BackColor = System.Drawing.Color.White
        Me.btnAddRemoveLock.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnAddRemoveLock.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnAddRemoveLock.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnAddRemoveLock.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnAddRemoveLock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRemoveLock.Location = New System.Drawing.Point(806, 365)
        Me.btnAddRemoveLock.Name = "btnAddRemoveLock"
        Me.btnAddRemoveLock.Size = New System.Drawing.Size(148, 33)
        Me.btnAddRemoveLock.TabIndex = 8
        Me.btnAddRemoveLock.Text = "Add / Remove Lock"
        Me.btnAddRemoveLock.UseVisualStyleBackColor = False
        '
        'btnRestoreFactoryDefaults
        '
        Me.btnRestoreFactoryDefaults.BackColor = System.Drawing.Color.White
        Me.btnRestoreFactoryDefaults.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnRestoreFactoryDefaults.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestoreFactoryDefaults.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestoreFactoryDefaults.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestoreFactoryDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreFactoryDefaults.Location = New System.Drawing.Point(806, 238)
        Me.btnRestoreFactoryDefaults.Name = "btnRestoreFactoryDefaults"
        Me.btnRestoreFactoryDefaults.Size = New System.Drawing.Size(148, 33)
        Me.btnRestoreFactoryDefaults.TabIndex = 8
        Me.btnRestoreFactoryDefaults.Text = "Reset Defaults ..."
        Me.btnRestoreFactoryDefaults.UseVisualStyleBackColor = False
        '
        'btnSaveToDisk
        '
        Me.btnSaveToDisk.BackColor = System.Drawing.Color.White
        Me.btnSaveToDisk.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSaveToDisk.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToDisk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToDisk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToDisk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveToDisk.Location = New System.Drawing.Point(806, 183)
        Me.btnSaveToDisk.Name = "btnSaveToDisk"
        Me.btnSaveToDisk.Size = New System.Drawing.Size(148, 33)
        Me.btnSaveToDisk.TabIndex = 7
        Me.btnSaveToDisk.Text = "Save Profile to Disk"
        Me.btnSaveToDisk.UseVisualStyleBackColor = False
        '
        'btnLoadFromDisk
        '
        Me.btnLoadFromDisk.BackColor = System.Drawing.Color.White
        Me.btnLoadFromDisk.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnLoadFromDisk.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromDisk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromDisk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnLoadFromDisk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadFromDisk.Location = New System.Drawing.Point(806, 144)
        Me.btnLoadFromDisk.Name = "btnLoadFromDisk"
        Me.btnLoadFromDisk.Size = New System.Drawing.Size(148, 33)
        Me.btnLoadFromDisk.TabIndex = 6
        Me.btnLoadFromDisk.Text = "Load Profile from Disk"
        Me.btnLoadFromDisk.UseVisualStyleBackColor = False
        '
        'btnSaveToController
        '
        Me.btnSaveToController.BackColor = System.Drawing.Color.White
        Me.btnSaveToController.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnSaveToController.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToController.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToController.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnSaveToController.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveToController.Location = New System.Drawing.Point(806, 89)
        Me.btnSaveToController.Name = "btnSaveToController"
    End Sub
End Class
