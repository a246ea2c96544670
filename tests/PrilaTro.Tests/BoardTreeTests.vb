Imports System.Reflection
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.Controls
Imports TreeNode = LidorSystems.IntegralUI.Lists.TreeNode

''' <summary>
''' The configuration and Run-tab jobs on the shipped tree files (Trees\FBL2XXX.xml, Trees\FBL2360.xml),
''' with the test's controller reporting the boards that DeviceEmulator reports.
''' </summary>
Public Class BoardTreeTests
    ''' <summary>
    ''' Answers each modal dialog of type T, while the returned timer runs, with the action.
    ''' </summary>
    Friend Shared Function Answer(Of T As Form)(ByVal action As Action(Of T)) As Timer
        ' A forms timer ticks on the UI thread even while a modal dialog runs its own message
        ' loop, so the handler can reach the dialog that the code under test is waiting on.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Only a form that is both modal and on screen counts, and only
                                   ' the first one each tick; if the action leaves the dialog
                                   ' open, it runs again on the next tick.
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                   If dialog IsNot Nothing Then action(dialog)
                               End Sub
        ' The caller owns the timer: disposing it, as the Using blocks do, stops the answering, so
        ' dialogs opened afterwards are left alone.
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Gives the next file dialog the path and presses its Save or Open button, as a user does.
    ''' </summary>
    Private Shared Function AnswerFileDialog(ByVal path As String) As Timer
        ' Roborun also matches Form, so it is skipped and the action only touches the file dialog
        ' opened by the click.
        Return Answer(Of Form)(Sub(f)
                                   If TypeOf f Is Roborun Then Return
                                   ' The path goes into the first editable combo box, one with
                                   ' DropDown style rather than DropDownList; First throws if the
                                   ' dialog has none.
                                   Descendants(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                   ' Mnemonic ampersands are removed before comparing, so a button
                                   ' labelled &Save or &Open is still found; clicking it confirms
                                   ' the path as a user would.
                                   Descendants(Of Button)(f).First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
                               End Sub)
    End Function

    ''' <summary>
    ''' Starts the program on the controller, which reports FBL2XXX:FBL2360 and a firmware 2.0, and
    ''' answers the "read controller configuration?" prompt; prompts counts how often it came.
    ''' </summary>
    Friend Shared Sub WithBoards(ByVal controller As FakeController, ByVal readConfiguration As Boolean, ByVal body As Action(Of Roborun, Func(Of Integer)))
        controller.Reply("?trn", "TRN=FBL2XXX:FBL2360" & vbCr)
        ' The firmware identification is used again later: FirmwareUpdateTests expects it, with
        ' spaces turned into underscores, as the -fid argument of the USB loader.
        controller.Reply("?FID", "FID=Test v2.0 01/01/2026" & vbCr)
        RoborunTests.WithMainForm(Sub(form)
                                      ' The counter lives in this closure and is handed to body as
                                      ' a function, so body reads the current count, including
                                      ' prompts that come after it starts.
                                      Dim prompts = 0
                                      Using timer = Answer(Of YesNoForm)(Sub(f)
                                                                              prompts += 1
                                                                              ' Setting DialogResult on a modal form closes it and
                                                                              ' becomes the result of its ShowDialog call, so this
                                                                              ' is the answer to the read-configuration question.
                                                                              f.DialogResult = If(readConfiguration, DialogResult.Yes, DialogResult.No)
                                                                          End Sub)
                                          form.tabMain.SelectedTab = form.TabConfig
                                          form.device.SetPort(controller.PortName)
                                          ' Waits up to 8000 ms for the single prompt; on failure
                                          ' the message shows all the traffic the controller
                                          ' received.
                                          Assert.True(Pump(Function() prompts = 1, 8000), controller.Text)
                                          ' With a condition that never holds, Pump keeps the UI
                                          ' running for the full 1500 ms, so the work that follows
                                          ' the answer can finish before body checks it.
                                          Pump(Function() False, 1500)
                                          body(form, Function() prompts)
                                      End Using
                                  End Sub)
    End Sub

    ''' <summary>
    ''' Follows the path by node text from the given level down, e.g. Digital Inputs, then DIN1,
    ''' then Action; First throws if any part is missing, and an empty path returns Nothing.
    ''' </summary>
    Private Shared Function Node(ByVal nodes As LidorSystems.IntegralUI.Lists.Collections.TreeNodeCollection, ByVal ParamArray path() As String) As TreeNode
        Dim found As TreeNode = Nothing
        For Each part In path
            found = nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
            nodes = found.Nodes
        Next
        Return found
    End Function

    ''' <summary>
    ''' Collects the direct children of type T first, then recurses into every child, so controls
    ''' nested in panels, and inside other matches, are found too.
    ''' </summary>
    Private Shared Function Descendants(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found = parent.Controls.OfType(Of T)().ToList()
        For Each child As Control In parent.Controls
            found.AddRange(Descendants(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>
    ''' Reads a non-public instance field of the form by name; a wrong name makes GetField return
    ''' Nothing and the call fail with a NullReferenceException.
    ''' </summary>
    Private Shared Function Field(Of T)(ByVal form As Roborun, ByVal name As String) As T
        Return CType(GetType(Roborun).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function

    <Fact>
    Public Sub Identify_LoadsBothTreesWithTheirEditors_AndAsksOnce()
        Using controller As New FakeController()
            WithBoards(controller, False, Sub(form, prompts)
                                              ' Assert.Equal on arrays compares element by
                                              ' element, so the top-level nodes must appear in
                                              ' exactly this order.
                                              Assert.Equal({"General", "Digital Inputs", "Digital Outputs", "Analog Inputs", "Pulse Inputs"}, form.treeControlBoard.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
                                              Assert.Equal({"Motor 1", "Motor 2"}, form.treePowerBoard.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
                                              Assert.IsType(Of NodeComboBox)(Node(form.treeControlBoard.Nodes, "General", "Command Priority 1").Control)
                                              Assert.IsType(Of NodeCheckComboBox)(Node(form.treeControlBoard.Nodes, "Digital Inputs", "DIN1", "Action").Control)
                                              Assert.IsType(Of NodeRangeEditor)(Node(form.treeControlBoard.Nodes, "Analog Inputs", "AIN1", "Range").Control)
                                              Assert.IsType(Of NodeNumericTextBox)(Node(form.treePowerBoard.Nodes, "Motor 1", "Amps Limit").Control)
                                              ' The selected power board is the second half of the
                                              ' reported pair FBL2XXX:FBL2360.
                                              Assert.Equal("FBL2360", form.ddlPowerBoard.SelectedItem)
                                              ' With a controller connected and its firmware
                                              ' reported, the diagnostics and SD card tabs are
                                              ' shown; the offline test expects the SD card tab to
                                              ' be absent.
                                              Assert.True(form.tabMain.TabPages.Contains(form.tpDiagnostics))
                                              Assert.True(form.tabMain.TabPages.Contains(form.tpSdCard))
                                              ' The board stays known: no more ?trn, no second prompt.
                                              Pump(Function() False, 2500)
                                              Assert.Equal(1, prompts())
                                              ' The question mark is escaped because it is a regex
                                              ' quantifier; Assert.Single fails unless the query
                                              ' was sent exactly once.
                                              Assert.Single(Text.RegularExpressions.Regex.Matches(controller.Text, "\?trn"))
                                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LoadFromController_AsksEachNode_AndShowsTheReplies()
        Using controller As New FakeController()
            ' ALIM=300:400 gives Motor 1 the value 300 and Motor 2 the value 400, and DINA=1:2:3:4
            ' gives DIN3 the action 3, as the asserts below check.
            controller.Reply("~ALIM", "ALIM=300:400" & vbCr)
            controller.Reply("~DINA", "DINA=1:2:3:4" & vbCr)
            WithBoards(controller, True, Sub(form, prompts)
                                             For Each request In {"?lk", "!EX", "~CPRI", "~RWD", "~BRUN", "~DINA", "~DOA", "~AMOD", "~AMIN", "~ACTR", "~AMAX", "~PMOD", "~ALIM", "~MMOD", "~MAC", "!MG"}
                                                 ' Each query only has to appear somewhere in the
                                                 ' traffic, followed by CR; the order in which they
                                                 ' were sent is not checked.
                                                 Assert.True(Pump(Function() controller.Text.Contains(request & vbCr)), request & " in " & controller.Text)
                                             Next
                                             ' The test waits on Motor 2's value, the last part of
                                             ' the ALIM reply, which gives the replies time to be
                                             ' applied before the other values are read without
                                             ' waiting.
                                             Assert.True(Pump(Function() TreeHelper.GetNodeValue(Node(form.treePowerBoard.Nodes, "Motor 2", "Amps Limit")) = 400))
                                             Assert.Equal(300, TreeHelper.GetNodeValue(Node(form.treePowerBoard.Nodes, "Motor 1", "Amps Limit")))
                                             Assert.Equal(3, TreeHelper.GetNodeValue(Node(form.treeControlBoard.Nodes, "Digital Inputs", "DIN3", "Action")))
                                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SaveToController_SendsTheChangedNodes()
        Using controller As New FakeController()
            ' Replies match by prefix, so every line starting with ^ is acknowledged with +.
            controller.Reply("^", "+" & vbCr)
            WithBoards(controller, False, Sub(form, prompts)
                                              Dim limit = Node(form.treePowerBoard.Nodes, "Motor 2", "Amps Limit")
                                              ' The value is set with the last argument True; the
                                              ' asserts show that saving then sends only this node
                                              ' and clears its changed state.
                                              TreeHelper.SetNodeValue(limit, 500, True)
                                              form.btnSaveToController.PerformClick()
                                              ' The ^ALIM line is checked only after %eesav has
                                              ' arrived, which relies on the set commands being
                                              ' sent before it.
                                              Assert.True(Pump(Function() controller.Text.Contains("%eesav" & vbCr)), controller.Text)
                                              ' The line holds command, channel and value: Motor 2
                                              ' is channel 2 of ALIM, and Motor 1, left unchanged,
                                              ' is not sent.
                                              Assert.Contains("^ALIM 2 500" & vbCr, controller.Text)
                                              Assert.DoesNotContain("^ALIM 1", controller.Text)
                                              Assert.False(TreeHelper.HasNodeChanged(limit))
                                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Profile_SavedToDisk_BringsTheValuesBack()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "profile-" & Guid.NewGuid().ToString("N") & ".xml")
        Using controller As New FakeController()
            WithBoards(controller, False, Sub(form, prompts)
                                              Dim limit = Node(form.treePowerBoard.Nodes, "Motor 2", "Amps Limit")
                                              TreeHelper.SetNodeValue(limit, 500, True)
                                              ' The click blocks while the modal file dialog is
                                              ' open; the timer fills in the path and presses
                                              ' Save, and leaving the Using stops the timer before
                                              ' the next dialog.
                                              Using AnswerFileDialog(path)
                                                  form.btnSaveToDisk.PerformClick()
                                              End Using
                                              Assert.Contains("Motor 2", IO.File.ReadAllText(path))
                                              ' The value is set to 600 with False, so loading
                                              ' from disk must bring back 500 for the assert to
                                              ' pass.
                                              TreeHelper.SetNodeValue(limit, 600, False)
                                              Using AnswerFileDialog(path)
                                                  form.btnLoadFromDisk.PerformClick()
                                              End Using
                                              Assert.Equal(500, TreeHelper.GetNodeValue(limit))
                                          End Sub)
        End Using
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub Offline_PickingThePowerBoard_LoadsBothTrees()
        RoborunTests.WithMainForm(Sub(form)
                                      form.chkWorkOffline.Checked = True
                                      Assert.True(form.ddlPowerBoard.Items.Contains("FBL2360"))
                                      Assert.True(form.ddlPowerBoard.Items.Contains("FBL2XXX"))
                                      form.ddlPowerBoard.SelectedItem = "FBL2360"
                                      ' Setting SelectedItem from code does not raise
                                      ' SelectionChangeCommitted, which WinForms raises only for a
                                      ' user's choice, so the protected OnSelectionChangeCommitted
                                      ' is invoked by reflection.
                                      GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ddlPowerBoard, {EventArgs.Empty})
                                      ' 5 and 2 are the top-level node counts of the two trees,
                                      ' the same lists that the identification test names.
                                      Assert.Equal(5, form.treeControlBoard.Nodes.Count)
                                      Assert.Equal(2, form.treePowerBoard.Nodes.Count)
                                      Assert.False(form.tabMain.TabPages.Contains(form.tpSdCard))
                                      form.chkWorkOffline.Checked = False
                                  End Sub)
    End Sub

    <Fact>
    Public Sub Aliases_NamedInTheTree_ShowOnTheRunTabAndThePinout()
        Using controller As New FakeController()
            WithBoards(controller, False, Sub(form, prompts)
                                              Dim output = CType(Node(form.treeControlBoard.Nodes, "Digital Outputs", "DOUT1").Control, TextBox)
                                              output.Text = "Horn"
                                              form.btnSaveToController.PerformClick()
                                              ' After saving, the first output's caption is the
                                              ' alias, while the second output, which has no
                                              ' alias, keeps DOut2.
                                              Assert.Equal("Horn", form.lstDigitalOutputs.Items(0).Caption)
                                              Assert.Equal("DOut2", form.lstDigitalOutputs.Items(1).Caption)
                                              ' The pinout is found in OpenForms right after the
                                              ' click, so it is shown modeless and the click
                                              ' returns while it is open.
                                              form.btnViewPinout.PerformClick()
                                              Dim pinout = Application.OpenForms.OfType(Of PinoutForm)().Single()
                                              Dim pinoutLabels = Descendants(Of Label)(pinout).Select(Function(l) l.Text).ToList()
                                              ' The pinout is closed before the asserts, so a
                                              ' failing assert does not leave it open.
                                              pinout.Close()
                                              Assert.Contains("Horn", pinoutLabels)
                                              Assert.Contains("DIN1", pinoutLabels)
                                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RunTab_HasTheTreesLists_ChartsTheChosenCapture_AndSendsTheCommands()
        Using controller As New FakeController()
            WithBoards(controller, False, Sub(form, prompts)
                                              form.tabMain.SelectedTab = form.TabRun
                                              ' The Run tab's lists follow the trees: four digital
                                              ' inputs, two outputs and four analog inputs.
                                              Assert.Equal(4, form.lstDigitalInputs.NumLeds)
                                              Assert.Equal(2, form.lstDigitalOutputs.ItemsCount)
                                              Assert.Equal(4, Field(Of TreeDesigner.UserControls.TextBoxList)(form, "_lstAnalogInputs").ItemsCount)
                                              Assert.True(form.trkR2S2.Visible)
                                              Assert.False(form.trkR2S3.Visible)
                                              Assert.True(form.chkJoin.Visible)
                                              Dim feeder = Field(Of ChartHelpers.ChartFeeder)(form, "_chartFeeder")
                                              Dim combo = feeder.Controls.OfType(Of ComboBox)().First()
                                              ' Choosing a capture from code needs the same
                                              ' reflection call as a user's pick; the first check
                                              ' box then starts the capture.
                                              combo.SelectedItem = "Motor Amps 2"
                                              GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
                                              feeder.Controls.OfType(Of CheckBox)().First().Checked = True
                                              ' The capture must have queried ?A_, and its last
                                              ' line must be the # 10 command, so nothing is sent
                                              ' after it.
                                              Assert.True(Pump(Function() controller.Text.Contains("?A_") AndAlso controller.Text.EndsWith("# 10" & vbCr)), controller.Text)
                                              ' This reply is sent unasked, as streamed readings
                                              ' are; a plotted point moves the chart's LastX above
                                              ' 0.
                                              controller.Send("A=150:250" & vbCr)
                                              Assert.True(Pump(Function() form.chartDevice.LastX > 0))
                                              ' The slider, the emergency stop and a digital output send their commands.
                                              form.btnR2S1Plus.PerformClick()
                                              form.btnEmergencyStop.PerformClick()
                                              Dim led = form.lstDigitalOutputs.Items(0).Controls.OfType(Of PictureBox)().Single()
                                              ' OnClick is protected and a PictureBox has no
                                              ' PerformClick, so the LED's click is raised by
                                              ' reflection.
                                              GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(led, {EventArgs.Empty})
                                              For Each request In {"!M 1 0", "!EX", "!D1 1"}
                                                  Assert.True(Pump(Function() controller.Text.Contains(request & vbCr)), request)
                                              Next
                                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Clock_GetsAndSetsTheControllersTime()
        Using controller As New FakeController()
            controller.Reply("?TM", "TM=86400" & vbCr)
            WithBoards(controller, False, Sub(form, prompts)
                                              form.tabMain.SelectedTab = form.TabConsole
                                              form.btnGetTime.PerformClick()
                                              ' The expected text is month first with AM/PM, so
                                              ' the assert depends on the culture the tests run
                                              ' under.
                                              Assert.True(Pump(Function() form.txtTime.Text = "02/01/2000 12:00:00 AM"), form.txtTime.Text)
                                              form.btnSetTime.PerformClick()
                                              ' Only the prefix and the current year are checked,
                                              ' so the exact time that is sent does not matter.
                                              Assert.True(Pump(Function() controller.Text.Contains("%STIME 5 " & Date.Now.Year & vbCr)), controller.Text)
                                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SdCard_ListsTheFiles_AndReadsOne()
        Using controller As New FakeController()
            ' The reply is one file line followed by the + that ends it; the list must then hold
            ' one item.
            controller.Reply("%sdir", "log86400.txt:12" & vbCr & "+" & vbCr)
            controller.Reply("%sread ""log86400.txt""", "line 1" & vbCr & "line 2" & vbCr & "+" & vbCr)
            WithBoards(controller, False, Sub(form, prompts)
                                              form.tabMain.SelectedTab = form.tpSdCard
                                              Dim files = CType(form.fileViewer.Controls.Find("lvFiles", True).Single(), ListView)
                                              Assert.True(Pump(Function() files.Items.Count = 1))
                                              Dim request As New TreeDesigner.RequestEventArgs(Of String)("log86400.txt")
                                              ' OnFileRequest is protected, so it is invoked by
                                              ' reflection; the asserts right after the call show
                                              ' that the request is completed before the call
                                              ' returns.
                                              GetType(TreeDesigner.SDCardFileViewer).GetMethod("OnFileRequest", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.fileViewer, {request})
                                              Assert.True(request.IsSucceeded)
                                              ' The CR line endings from the controller come back
                                              ' as Environment.NewLine, and the closing + is not
                                              ' part of the file.
                                              Assert.Equal("line 1" & Environment.NewLine & "line 2" & Environment.NewLine, request.Data)
                                          End Sub)
        End Using
    End Sub
End Class
