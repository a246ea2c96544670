' Reacts to the connected controller's plug, unplug and command events and configures the form for
' the board models it reports. Each incoming command goes through a chain of handlers (run tab,
' diagnostics, script tab, left tree, right tree, constants), and the first handler that accepts
' it ends the chain. A TRN reply starts a firmware ID query and stores the reply in
' timerRevision.Tag. The FID reply or the timer's expiry then takes that stored text under
' objRevisionLock and calls SetBoard. SetBoard resolves the tree files, loads both board
' configurations and the aliases, and enables or disables tabs and buttons to match.
Imports System.IO
Imports System.Collections.Specialized
Imports System.Text
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.Controls
Imports PrilaTro.TreeDesigner.UserControls
Imports Evrelio.MicroBasic.Compiler.Common

Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements IRangeEditorSupport

    Private Sub device_DeviceCommand(ByVal sender As Object, ByVal e As PrilaTro.DeviceHelpers.DeviceCommandEventArgs) Handles device.DeviceCommand

        'Try to get the device UID, this information can be handy
        If e.CommandText.ToUpper() = "UID" Then
            ' The UID reply is only read here and does not end the chain, so the command still
            ' passes through the handlers below. A first field that is missing or not a number
            ' leaves deviceUID unchanged.
            Dim uidList As List(Of Integer?) = TreeHelper.SplitIntegerArgs(e.CommandArguments, ":")
            If uidList.Count > 0 AndAlso uidList(0).HasValue Then
                deviceUID = uidList(0).Value
            End If
        End If

        ' Only run tab and diagnostics traffic refreshes lastRunDataReceived. Script, tree and
        ' constants replies return without touching it.
        If HandleRunTabCommands(e) Then
            lastRunDataReceived = DateTime.Now
            Return
        End If

        If diagnosticsControl.HandleCommand(e) Then
            lastRunDataReceived = DateTime.Now
            Return
        End If

        If HandleScriptTabCommands(e) Then
            Return
        End If

        If HandleLeftTreeCommands(e) Then
            Return
        End If

        If HandleRightTreeCommands(e) Then
            Return
        End If

        ' The constants handler comes last because it accepts any reply whose second
        ' colon-separated field is an integer. Placed earlier, it could take replies meant for the
        ' other handlers.
        If HandleConstantsCommands(e) Then
            Return
        End If

    End Sub

    ''' <summary>
    ''' A new connection resets the controller-lost state and the status LED, sends "# C", and
    ''' starts timerCheckController. The board models are not known yet, so the firmware ID label is
    ''' cleared until an FID reply fills it again.
    ''' </summary>
    Private Sub device_DevicePlugged(ByVal sender As Object, ByVal e As PrilaTro.DeviceHelpers.DeviceEventArgs) Handles device.DevicePlugged

        ' Reset number of clicks on logo
        logoNumClicks = 0

        HideControllerLost()

        lblDeviceStatus.Text = "Connected"
        lblDeviceStatus.Image = My.Resources.LedResources.Green

        device.SendCommand("# C")
        timerCheckController.Enabled = True

        btnEmergencyStop.ImageKey = "Ready"
        btnEmergencyStop.Enabled = True

        ' Clear the firmware ID
        lblFID.Text = ""

        ' Start the run mode if the run tab is selected
        If tabMain.SelectedTab Is TabRun Then
            ' Run mode is started here only when the run tab is already showing at connection
            ' time.
            device.SendCommand("!go")
        End If
    End Sub

    ''' <summary>
    ''' A lost connection stops the controller check timer and disables the emergency stop button
    ''' first. These steps run even while the form is closing.
    ''' </summary>
    Private Sub device_DeviceUnPlugged(ByVal sender As Object, ByVal e As PrilaTro.DeviceHelpers.DeviceEventArgs) Handles device.DeviceUnPlugged

        ' Reset number of clicks on logo
        logoNumClicks = 0

        timerCheckController.Enabled = False

        HideControllerFound()

        ' Clear the firmware ID
        lblFID.Text = ""

        btnEmergencyStop.ImageKey = "Disabled"
        btnEmergencyStop.Enabled = False

        'If the form is closing, dont do this
        If isFormClosed Then
            ' Once the form is closed, the input lists, labels and board reset below are skipped.
            Return
        End If

        For Each inputItem As LabeledTextBox In lstAnalogInputs.Items
            inputItem.TextBox.BackColor = SystemColors.Control
        Next

        For Each inputItem As LabeledTextBox In lstPulseInputs.Items
            inputItem.TextBox.BackColor = SystemColors.Control
        Next

        lblDeviceStatus.Text = "Disconnected"
        lblDeviceStatus.Image = My.Resources.LedResources.Black

        lblPortStatus.Text = ""

        ' Resetting both boards to unknown clears the trees, the sliders and the board-dependent
        ' buttons. Passing False for issueCommands means nothing is sent to the disconnected
        ' device.
        SetBoard(DeviceHelper.UnknownBoard, DeviceHelper.UnknownBoard, "", False)

        'Do not show this message in we are in the middle of updating the firmware
        If Not isUpdatingFirmware Then
            Beep()
            ' The lost-controller message is not shown during a firmware update, when the
            ' disconnection is expected.
            ShowControllerLost("Controller has been lost.")
        End If

    End Sub

    ''' <summary>
    ''' Every board-dependent button is disabled first, so the buttons stay off when the board is
    ''' unknown or the tree provides no setting. The issueCommands argument is accepted but not
    ''' read.
    ''' </summary>
    Private Sub LoadControlBoardConfig(ByVal treeFile As String, issueCommands As Boolean)
        lstStatus.ClearCaptions()
        lstFault.ClearCaptions()

        btnUpdateControllerLogic.Enabled = False
        btnUpdateFirmwareUSB.Enabled = False

        btnGetTime.Enabled = False
        btnSetTime.Enabled = False

        btnViewPinout.Enabled = False

        controlBoardConfig = New TreeConfig

        If ControlBoardType = DeviceHelper.UnknownBoard Then
            ' Loading an empty stream clears the control board tree. leftTreeListener is not
            ' replaced on this path.
            TreeHelper.LoadTree(treeControlBoard, New MemoryStream(Encoding.UTF8.GetBytes("")))
            Return
        End If

        ' A new listener is created for each tree load, so HandleLeftTreeCommands always routes to
        ' the listener of the tree now shown.
        leftTreeListener = New TreeCommandListener

        'Load the tree
        TreeHelper.LoadTree(treeControlBoard, treeFile)
        TreeHelper.SetupTree(treeControlBoard, leftTreeListener)

        ' The tree load stores its parsed configuration in the TreeView's Tag, and that
        ' configuration drives every setting below.
        controlBoardConfig = CType(treeControlBoard.Tag, TreeConfig)

        ' These conditions use And rather than AndAlso, so all three operands are evaluated. Logic
        ' and firmware updates are allowed only with an open port, online mode and the feature
        ' enabled in the tree.
        btnUpdateControllerLogic.Enabled = device.CurrentPort IsNot Nothing And Not chkWorkOffline.Checked And controlBoardConfig.ControlBoardConfig.UpdateLogicEnabled
        btnUpdateFirmwareUSB.Enabled = device.CurrentPort IsNot Nothing And Not chkWorkOffline.Checked And controlBoardConfig.ControlBoardConfig.UpdateThroughUSB

        ' The four input and output lists are hidden while their item counts are reset, then shown
        ' again with the new counts.
        lstAnalogInputs.Visible = False
        lstPulseInputs.Visible = False
        lstDigitalInputs.Visible = False
        lstDigitalOutputs.Visible = False

        lstAnalogInputs.ItemsCount = controlBoardConfig.ControlBoardConfig.AnalogInputs
        lstPulseInputs.ItemsCount = controlBoardConfig.ControlBoardConfig.PulseInputs
        lstDigitalInputs.NumLeds = controlBoardConfig.ControlBoardConfig.DigitalInputs
        lstDigitalOutputs.ItemsCount = controlBoardConfig.ControlBoardConfig.DigitalOutputs

        lstAnalogInputs.Visible = True
        lstPulseInputs.Visible = True
        lstDigitalInputs.Visible = True
        lstDigitalOutputs.Visible = True

        ' The status flag captions come from the PowerBoardConfig section of the control board
        ' tree, not from the power board tree.
        lstStatus.SetCaptions(controlBoardConfig.PowerBoardConfig.StatusFlagCaptions)

        btnGetTime.Enabled = controlBoardConfig.ControlBoardConfig.RealTimeClock
        btnSetTime.Enabled = controlBoardConfig.ControlBoardConfig.RealTimeClock

        btnViewPinout.Enabled = controlBoardConfig.PinoutForm.IsPinoutSet
    End Sub

    ''' <summary>
    ''' Loads the power board tree, sets the three sliders and the join option, and shows or hides
    ''' the SD card tab. When the board is unknown, the sliders are disabled with a fixed -1000 to
    ''' 1000 range.
    ''' </summary>
    Private Sub LoadPowerBoardConfig(ByVal treeFile As String, issueCommands As Boolean)
        btnUpdatePowerLogic.Enabled = False

        powerBoardConfig = New TreeConfig

        Dim loadSdTab As Boolean = False

        If PowerBoardType = DeviceHelper.UnknownBoard Then
            ' With an unknown power board, the power logic update button depends only on an open
            ' port and online mode.
            btnUpdatePowerLogic.Enabled = device.CurrentPort IsNot Nothing And Not chkWorkOffline.Checked

            chkJoin.Visible = False
            chkJoin.Checked = False

            EnableSlider1(False, -1000, 1000)
            EnableSlider2(False, -1000, 1000)
            EnableSlider3(False, -1000, 1000)

            loadSdTab = False
            TreeHelper.LoadTree(treePowerBoard, New MemoryStream(Encoding.UTF8.GetBytes("")))
        Else
            rightTreeListener = New TreeCommandListener

            'Load the tree
            TreeHelper.LoadTree(treePowerBoard, treeFile)
            TreeHelper.SetupTree(treePowerBoard, rightTreeListener)

            'Bug catch
            If treePowerBoard.Tag IsNot Nothing Then
                ' If the loaded tree left no TreeConfig in its Tag, the empty TreeConfig created
                ' above remains in use.
                powerBoardConfig = CType(treePowerBoard.Tag, TreeConfig)
            End If

            btnUpdatePowerLogic.Enabled = device.CurrentPort IsNot Nothing And Not chkWorkOffline.Checked And powerBoardConfig.PowerBoardConfig.UpdatePowerLogicEnabled

            EnableSlider1(powerBoardConfig.PowerBoardConfig.Slider1.Enabled, powerBoardConfig.PowerBoardConfig.Slider1.Minimum, powerBoardConfig.PowerBoardConfig.Slider1.Maximum)
            EnableSlider2(powerBoardConfig.PowerBoardConfig.Slider2.Enabled, powerBoardConfig.PowerBoardConfig.Slider2.Minimum, powerBoardConfig.PowerBoardConfig.Slider2.Maximum)
            EnableSlider3(powerBoardConfig.PowerBoardConfig.Slider3.Enabled, powerBoardConfig.PowerBoardConfig.Slider3.Minimum, powerBoardConfig.PowerBoardConfig.Slider3.Maximum)

            ' Allow joining only when slider 2 or slider 3 is available
            chkJoin.Visible = powerBoardConfig.PowerBoardConfig.Slider2.Enabled OrElse powerBoardConfig.PowerBoardConfig.Slider3.Enabled

            ' Counts the enabled sliders to limit the tree checkboxes. For example, if sliders 1
            ' and 3 are enabled, the count is 2, so at most two checkboxes can be ticked in each
            ' tree.
            Dim sliderCount As Integer = 0
            If powerBoardConfig.PowerBoardConfig.Slider1.Enabled Then sliderCount += 1
            If powerBoardConfig.PowerBoardConfig.Slider2.Enabled Then sliderCount += 1
            If powerBoardConfig.PowerBoardConfig.Slider3.Enabled Then sliderCount += 1

            UpdateLeftTreeCheckBoxes(sliderCount)

            lstFault.SetCaptions(powerBoardConfig.PowerBoardConfig.FaultFlagCaptions)

            ' The SD card tab is offered only online and only when the power board tree declares
            ' SD card support.
            loadSdTab = Not chkWorkOffline.Checked And powerBoardConfig.PowerBoardConfig.SDCardSupport
        End If

        If loadSdTab Then
            ' The contains checks keep the tab from being added twice or removed when it is
            ' absent.
            If Not tabMain.TabPages.Contains(tpSdCard) Then
                tabMain.TabPages.Add(tpSdCard)
            End If
        Else
            If tabMain.TabPages.Contains(tpSdCard) Then
                tabMain.TabPages.Remove(tpSdCard)
            End If
        End If

        ' Realign the sliders
        ResetSliders()
    End Sub

    ''' <summary>
    ''' This method is called before we actually know exactly what control and power boards we are dealing with. 
    ''' It gets info from:
    '''   - The trn response (when plugged)
    '''   - The offline selection on the bottom right combo
    ''' We need to be able to:
    '''   - identify undefined boards
    '''   - load a configuration file if we know the hardware models already
    ''' </summary>
    ''' <param name="controlBoard">Control Board model designator</param>
    ''' <param name="powerBoard">Power Board model designator</param>
    ''' <param name="firmwareID"></param>
    ''' <param name="issueCommands"></param>
    ''' <remarks></remarks>
    Private Sub SetBoard(ByVal controlBoard As String, ByVal powerBoard As String, _
                         firmwareID As String, issueCommands As Boolean)
        ' The question shown after a board is identified online, when the configuration is not
        ' pushed automatically.
        Dim askForConfig As String = "Controller found." & vbCrLf & _
                                    "Do you want to read controller configuration?"

        isScriptUpdate = False

        ' The power board file is resolved first because its tree can override the control board
        ' model. That override must happen before the control board tree file is looked up.
        Dim powerBoardFile As String = GetTreeFile(powerBoard, firmwareID)
        Dim powerBoardFileFound As Boolean = File.Exists(powerBoardFile)

        ' The power board tree may name the control board model
        If powerBoardFileFound Then
            ' A temporary TreeView is used only to read the power board configuration, without
            ' touching the visible trees.
            Dim tv As New LidorSystems.IntegralUI.Lists.TreeView
            TreeHelper.LoadTree(tv, powerBoardFile)
            Dim config As New TreeConfig
            If tv.Tag IsNot Nothing Then
                config = CType(tv.Tag, TreeConfig)
                If Not String.IsNullOrEmpty(config.PowerBoardConfig.ControlBoardModel) Then
                    controlBoard = config.PowerBoardConfig.ControlBoardModel
                End If
            End If
        End If

        Dim controlBoardChanged As Boolean = controlBoard = ControlBoardType
        Dim powerBoardChanged As Boolean = powerBoard = PowerBoardType

        Dim controlBoardTreeFile As String = GetTreeFile(controlBoard, firmwareID)
        Dim controlBoardTreeFileFound As Boolean = File.Exists(controlBoardTreeFile)

        ' "UNDEFINED" means the controller did not recognise the board. A model name with no
        ' matching tree file is reported separately below as a missing menu file.
        Dim controlBoardTreeFileMissing As Boolean = controlBoard.ToUpper() = "UNDEFINED"
        Dim powerBoardTreeFileMissing As Boolean = powerBoard.ToUpper() = "UNDEFINED"

        lstStatus.Value = 0
        lstMotor1.Value = 0
        lstMotor2.Value = 0
        lstMotor3.Value = 0
        ' Clears every status, motor, fault and digital indicator so values from the previous
        ' board are not shown against the new one.
        lstFault.Value = 0

        lstDigitalInputs.Value = 0
        lstDigitalOutputs.Value = 0

        Dim validVersion As Boolean = True

        ' An empty firmware ID skips the version check, so validVersion stays True. This is the
        ' case on unplug, in offline selection without a version, and after a FID timeout.
        If firmwareID <> "" Then
            Dim v As Tuple(Of Decimal, String, String) = SplitVersion(firmwareID)
            validVersion = v.Item1 >= 2
        End If

        If Not IsTestingEnvironment Then
            ' The diagnostics tab is only shown for BL and SM models with firmware 2 or later
            If validVersion AndAlso (powerBoard.ToUpper().Contains("BL") OrElse powerBoard.ToUpper().Contains("SM")) Then
                If Not tabMain.Contains(tpDiagnostics) Then
                    ' The diagnostics tab is placed immediately before the syntax tab.
                    tabMain.TabPages.Insert(tabMain.TabPages.IndexOf(tpSyntax), tpDiagnostics)
                End If
            Else
                If tabMain.Contains(tpDiagnostics) Then
                    tabMain.TabPages.Remove(tpDiagnostics)
                End If
            End If
        End If

        If Not chkWorkOffline.Checked Then
            If controlBoard <> DeviceHelper.UnknownBoard Then
                ' The recognition popup appears only when the reported control board differs from
                ' the last one. Repeated TRN replies for the same hardware therefore do not show
                ' it again.
                If controlBoard <> lastControlBoard Then
                    ' Display the popup window indicating which boards have not been recognized

                    Dim msg$ = ""

                    ' For example, an undefined control unit and a power model with no tree file
                    ' give the lines "Control unit not recognized" and "Power unit configuration
                    ' menu file is missing". If both units are undefined, a single combined line
                    ' is shown instead.
                    If controlBoardTreeFileMissing AndAlso powerBoardTreeFileMissing Then
                        msg = "Control and Power Units not recognized"
                    Else
                        If controlBoardTreeFileMissing Then
                            msg &= "Control unit not recognized" & vbCrLf
                        ElseIf Not controlBoardTreeFileFound Then
                            msg &= "Control unit configuration menu file is missing" & vbCrLf
                        End If

                        If powerBoardTreeFileMissing Then
                            msg &= "Power unit not recognized" & vbCrLf
                        ElseIf Not powerBoardFileFound Then
                            msg &= "Power unit configuration menu file is missing" & vbCrLf
                        End If
                    End If

                    If msg <> "" Then
                        ShowControllerFound(msg, MessageBoxButtons.OK)
                    End If

                End If

            End If
        End If

        'Load in a lock so to avoid reloading while loading aliases
        SyncLock Me.lkLoadAliases
            ' The board types, trees and aliases are all replaced inside the same lock, so an
            ' alias reload cannot see them half updated.
            TreeAliases = GetAliasesTree(True)

            ' Determine the control board and power board type, if any.

            If controlBoardTreeFileFound Then
                ' A board type is accepted only when its tree file exists. Any other value becomes
                ' the unknown board, and for the control board this also stops digital input and
                ' output polling.
                ControlBoardType = controlBoard
            Else
                ControlBoardType = CStr(DeviceHelper.UnknownBoard)
                timerDInOut.Enabled = False
            End If

            If powerBoardFileFound Then
                PowerBoardType = powerBoard
            Else
                PowerBoardType = CStr(DeviceHelper.UnknownBoard)
            End If

            ' changingBoard is set while the dropdown is changed from code, so the selection
            ' handler does not start an offline board change in response.
            changingBoard = True

            ' The reported models are remembered even when they have no tree file.
            ' lastControlBoard is compared on the next call to decide whether to show the popup.
            lastControlBoard = controlBoard
            lastPowerBoard = powerBoard

            'This must be the full identifier used in menu
            Dim menuItemName As String = PowerBoardType
            If PowerBoardType <> DeviceHelper.UnknownBoard Then
                ' The name of the tree file's parent folder supplies the version prefix. For
                ' example, a file "XYZ" in folder "v2" gives the menu entry "v2:XYZ". If no such
                ' entry exists, the plain board type is selected.
                Dim verStr As String = Path.GetFileName(Path.GetDirectoryName(powerBoardFile))
                If verStr.StartsWith("v", StringComparison.CurrentCultureIgnoreCase) Then
                    Dim identifier As String = verStr & ":" & Path.GetFileNameWithoutExtension(powerBoardFile).ToUpper
                    If ddlPowerBoard.FindStringExact(identifier) >= 0 Then
                        menuItemName = identifier
                    End If
                End If
            End If

            ddlPowerBoard.SelectedItem = menuItemName

            changingBoard = False

            ' Load the tree hierarchy
            LoadControlBoardConfig(controlBoardTreeFile, issueCommands)
            LoadPowerBoardConfig(powerBoardFile, issueCommands)

            ' Style the tree
            SetTreeStyle(treeControlBoard)
            SetTreeStyle(treePowerBoard)

            ' Update the text based instructions
            LoadAliases()

            ' Update the chart features to the model 
            SetChartConfiguration()

            ' Device traffic starts only when the control board type was resolved to a known tree.
            ' Queries are sent only online and when the caller passed issueCommands.
            If ControlBoardType <> DeviceHelper.UnknownBoard Then
                timerDInOut.Enabled = Not chkWorkOffline.Checked

                ' Pending UI messages are processed so the new trees are drawn before the device
                ' exchange and any dialog appear.
                Application.DoEvents()

                If Not chkWorkOffline.Checked AndAlso issueCommands Then
                    UpdateRunAndDiagTabs()

                    If chkControllerAutoConfigure.Checked AndAlso tabMain.SelectedTab Is TabConfig Then
                        ' With auto-configure enabled and the configuration tab open, the form's
                        ' settings are written to the controller without asking. Otherwise the
                        ' user is asked whether to read the controller's settings.
                        SaveToController(False)
                        UpdateRunAndDiagTabs()
                    Else
                        If ShowControllerFound(askForConfig, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            LoadFromController()
                            UpdateRunAndDiagTabs()
                        End If
                    End If
                End If
            End If


        End SyncLock

        ' These buttons follow the reported control board model, after any override from the power
        ' tree, rather than ControlBoardType. They are enabled for any known model name when
        ' online.
        btnRun.Enabled = Not chkWorkOffline.Checked AndAlso controlBoard <> DeviceHelper.UnknownBoard
        btnStop.Enabled = Not chkWorkOffline.Checked AndAlso controlBoard <> DeviceHelper.UnknownBoard
        btnRestart.Enabled = Not chkWorkOffline.Checked AndAlso controlBoard <> DeviceHelper.UnknownBoard

        btnUpdateScript.Enabled = Not chkWorkOffline.Checked AndAlso controlBoard <> DeviceHelper.UnknownBoard

        logoNumClicks = 0
    End Sub

    Private Sub SetChartConfiguration()
        ' The chart receives the PowerBoardConfig section of both the control board tree and the
        ' power board tree.
        chartFeeder.SetConfiguration(
            controlBoardConfig.PowerBoardConfig,
            powerBoardConfig.PowerBoardConfig
            )
    End Sub

    Private Sub UpdateLeftTreeCheckBoxes(count As Integer)
        ' Both trees share the same limit, which is the number of enabled sliders.
        TreeHelper.SetMaximumCheckBoxes(treeControlBoard, count)
        TreeHelper.SetMaximumCheckBoxes(treePowerBoard, count)
    End Sub

    Private Sub chkWorkOffline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWorkOffline.CheckedChanged
        If chkWorkOffline.Checked Then
            ' Going offline only disconnects, so the current board selection stays in place. Going
            ' back online first resets both boards to unknown, and the boards are identified again
            ' from the device's replies after connecting.
            device.Disconnect()
        Else
            SetBoard(DeviceHelper.UnknownBoard, DeviceHelper.UnknownBoard, "", False)
            device.Connect()
        End If
        ' The power board dropdown is enabled only offline. The COM port dropdown is enabled only
        ' online.
        ddlPowerBoard.Enabled = chkWorkOffline.Checked
        ddlComPort.Enabled = Not chkWorkOffline.Checked
    End Sub

    ''' <summary>
    ''' Splits a menu entry such as "v2.1:XYZ" into the firmware ID "2.1", dropping the leading
    ''' character and the colon, and the power model "XYZ". An entry without a colon is used whole
    ''' with an empty firmware ID.
    ''' </summary>
    Private Sub SetOfflineBoard()

        Dim selBoardPim As String = CStr(ddlPowerBoard.SelectedItem)
        Dim firmwareId As String = ""
        Dim i As Integer = selBoardPim.IndexOf(":")
        If i >= 0 Then
            firmwareId = selBoardPim.Substring(1, i - 1)
            selBoardPim = selBoardPim.Substring(i + 1)
        End If

        ' Offline, the control board is passed as unknown, so only the power board tree can name
        ' the control board model.
        SetBoard(DeviceHelper.UnknownBoard, selBoardPim, firmwareId, False)

    End Sub

    Private Sub ddlPowerBoard_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlPowerBoard.SelectionChangeCommitted

        'When working offline, the selection sets the offline board model
        If chkWorkOffline.Checked Then
            If Not changingBoard Then
                ' The selection is ignored while SetBoard is updating the dropdown itself.
                SetOfflineBoard()
            End If
        End If

    End Sub

    Private Function HandleRunTabCommands(ByVal e As DeviceCommandEventArgs) As Boolean

        Dim integerArgs As New List(Of Integer?)
        Const protocolDelimeter As String = ":"

        ' Attempt to handle the chart commands
        If chartFeeder.ProcessCommand(e.Data) Then
            Return True
        End If

        Dim commandText As String = e.CommandText.ToUpper()

        Select Case commandText

            Case "CL"

                ' List of nodes
                Dim numbers As New List(Of UInteger?)

                'Loop through and populate as list of numbers
                Dim parameters() As String = e.CommandArguments.Split(New String() {protocolDelimeter}, StringSplitOptions.None)
                For Each param As String In parameters
                    Dim u As UInteger
                    If UInteger.TryParse(param, u) Then
                        numbers.Add(New UInteger?(u))
                    Else
                        numbers.Add(New UInteger?)
                    End If
                Next

                If numbers.Count > 0 Then
                    dlgSelectNode.SetNodes(numbers)
                End If

                Return True

            Case "LK"
                ' Lock status
                integerArgs = TreeHelper.SplitIntegerArgs(e.CommandArguments, protocolDelimeter)
                If integerArgs.Count > 0 AndAlso integerArgs(0).HasValue Then
                    Dim lockVal As Integer = integerArgs(0).Value
                    ' A first field of 1 marks the device as locked and any other number unlocks
                    ' it. A missing or non-numeric value leaves the flag unchanged.
                    isDeviceLocked = lockVal = 1
                End If
                Return True

            Case "TRN"

                ' While the firmware ID is awaited, the controller check stops and stored commands
                ' are discarded.
                timerCheckController.Enabled = False

                timerRevision.Stop()
                device.ClearAllStoredCommands()

                SyncLock objRevisionLock
                    ' Query the firmware ID; the board is set when it arrives or when the timer elapses
                    device.SendCommand("?FID")
                    ' The TRN arguments wait in the timer's Tag. Whichever comes first, the FID
                    ' reply or the timer tick, takes them and clears the Tag, so SetBoard runs
                    ' once per TRN.
                    timerRevision.Tag = e.CommandArguments
                    timerRevision.Start()
                End SyncLock

                Return True

            Case "FID"

                ' firmware ID
                timerRevision.Stop()

                Dim scriptNumber As String = ""
                ' The second space-separated field, without its first character, is used as the
                ' firmware ID. For example, "ABC v2.1" gives "2.1". A missing or single-character
                ' field gives an empty ID.
                Dim items() As String = e.CommandArguments.Split(New String() {" "}, StringSplitOptions.None)
                If items.Length > 1 Then
                    If items(1).Length > 1 Then
                        scriptNumber = items(1).Substring(1)
                    End If
                End If

                lblFID.Text = firmwarePrefix & e.CommandArguments

                Dim trnInfo As String

                SyncLock objRevisionLock
                    trnInfo = Convert.ToString(timerRevision.Tag)
                    timerRevision.Tag = Nothing
                    ' An FID with no pending TRN, such as a repeated query or one that arrives
                    ' after the timer tick, only updates the label.
                    If String.IsNullOrEmpty(trnInfo) Then
                        Return True
                    End If

                    SetBoard(trnInfo, scriptNumber)
                End SyncLock

                If tabMain.SelectedTab Is tpSyntax Then
                    ' The constants list is requested after a board change only when the syntax
                    ' tab is showing.
                    QueryConstantsList()
                End If

                Return True

            Case "TM"

                ' Time read from the controller
                integerArgs = TreeHelper.SplitIntegerArgs(e.CommandArguments, protocolDelimeter)
                If integerArgs.Count > 0 AndAlso integerArgs(0).HasValue Then
                    ' The first field is converted with ConvertFromDeviceTime and shown day first
                    ' in 12-hour form. An unreadable value still counts as handled but leaves the
                    ' text unchanged.
                    txtTime.Text = ConvertFromDeviceTime(integerArgs(0).Value).ToString("dd/MM/yyyy hh:mm:ss tt")
                End If
                Return True

            Case Else
                Return False

        End Select
    End Function

    ''' <summary>
    ''' A fallback for when no FID reply arrives. The board is set from the stored TRN with an empty
    ''' firmware ID, which skips the version check in SetBoard.
    ''' </summary>
    Private Sub timerRevision_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerRevision.Tick

        timerRevision.Stop()

        SyncLock objRevisionLock
            Dim trnInfo As String = Convert.ToString(timerRevision.Tag)
            timerRevision.Tag = Nothing
            If String.IsNullOrEmpty(trnInfo) Then
                Return
            End If
            Me.SetBoard(trnInfo, "")
        End SyncLock

    End Sub

    Private Sub SetBoard(trnResponse As String, firmwareID As String)
        Const protocolDelimeter As String = ":"
        ' Only the first colon splits the reply. For example, "CTRL:PWR:X" gives the control board
        ' "CTRL" and the power board "PWR:X". A reply with no colon leaves the power board
        ' unknown.
        Dim items() As String = trnResponse.Split(New String() {protocolDelimeter}, 2, StringSplitOptions.None)
        Dim controlBoard As String = CStr(DeviceHelper.UnknownBoard)
        Dim powerBoard As String = CStr(DeviceHelper.UnknownBoard)
        If items.Length > 0 Then
            controlBoard = items(0)
        End If
        If items.Length > 1 Then
            powerBoard = items(1)
        End If

        Me.SetBoard(controlBoard, powerBoard, firmwareID, True)
        ' TRN handling stopped the controller check. It is restarted when no known control board
        ' resulted, so the device is polled again.
        If ControlBoardType = DeviceHelper.UnknownBoard Then
            timerCheckController.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Handles the commands coming from the controller for the left or right tree
    ''' </summary>
    ''' <param name="e">The arguments</param>
    ''' <returns>True if the command was handled</returns>
    ''' <remarks></remarks>
    Private Function HandleLeftTreeCommands(ByVal e As DeviceCommandEventArgs) As Boolean

        ' The listener is the one created by the last control board tree load and receives the raw
        ' reply text.
        Return leftTreeListener.ProcessCommand(e.Data, False)

    End Function

    Private Function HandleRightTreeCommands(ByVal e As DeviceCommandEventArgs) As Boolean

        Return rightTreeListener.ProcessCommand(e.Data, False)

    End Function

    Private Function HandleConstantsCommands(ByVal e As DeviceCommandEventArgs) As Boolean

        Const protocolDelimeter As String = ":"

        ' Process the constants list content updates
        ' Build a list entry with the constant name and its value

        Dim commandText As String = e.CommandText.ToUpper()

        ' Expects "name:value" with an integer value. Anything shorter or non-numeric is declined
        ' before the command prefix is checked.
        Dim commandTextParameters() As String = e.CommandArguments.Split(New String() {protocolDelimeter}, StringSplitOptions.None)
        Dim value As Integer = 0

        If commandTextParameters.Length < 2 OrElse Not Integer.TryParse(commandTextParameters(1), value) Then
            Return False
        End If

        ' Can now proceed to add to constantsList the received value
        Dim constName As String = commandTextParameters(0)

        Dim selectedConstList As Evrelio.MicroBasic.Compiler.Common.ConstantsList
        Dim selectedNamingConventions As StringDictionary

        ' The prefix chooses the target list: "|~" for configuration, "|!" for commands and "|?"
        ' for values. Each list is paired with its own alias dictionary.
        Select Case commandText
            Case "|~"
                selectedConstList = constantsList.ConfigList
                selectedNamingConventions = Evrelio.MicroBasic.Compiler.Common.CompilerHelper.ConfigAliases
            Case "|!"
                selectedConstList = constantsList.CommandsList
                selectedNamingConventions = Evrelio.MicroBasic.Compiler.Common.CompilerHelper.CommandsAliases
            Case "|?"
                selectedConstList = constantsList.ValuesList
                selectedNamingConventions = Evrelio.MicroBasic.Compiler.Common.CompilerHelper.ValuesAliases
            Case Else
                Return False
        End Select

        ' Insert into requested constants list
        selectedConstList.Add("_" & constName, value)

        ' Also add the constant under its alias
        If selectedNamingConventions.ContainsKey(constName) Then
            ' For example, "|?" with "NAME:5" adds "_NAME" = 5 to the values list. If NAME has an
            ' alias, "_" plus the alias is also added with 5.
            selectedConstList.Add("_" & selectedNamingConventions(constName), value)
        End If

        Return True


    End Function

    ' Refreshes the queries of the run and diagnostics tabs
    Private Sub UpdateRunAndDiagTabs(Optional ByVal clearChartInputs As Boolean = True)

        ' No queries are sent without a known control board or while offline.
        If ControlBoardType = DeviceHelper.UnknownBoard OrElse chkWorkOffline.Checked Then
            Return
        End If

        If tabMain.SelectedTab Is TabRun Then
            device.SendCommand("# C")
            ' A 10 ms pause separates "# C" from the chart's query string, which is sent only when
            ' the chart has one. The clearChartInputs argument is not read.
            System.Threading.Thread.Sleep(10)
            If chartFeeder.QueryString <> "" Then
                device.SendCommand(chartFeeder.QueryString)
            End If
        End If

        If tabMain.SelectedTab Is tpDiagnostics Then
            ' On the diagnostics tab, the queries are rebuilt first and then the control is told
            ' it is selected.
            diagnosticsControl.UpdateQueries()
            diagnosticsControl.TabSelected()
        End If

    End Sub

End Class
