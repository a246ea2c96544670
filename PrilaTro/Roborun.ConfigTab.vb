' Drives the main form's tab switching, transfers configuration between the control-board and
' power-board trees and either the connected controller or an XML profile file, handles the device
' lock key, sends typed commands, and runs the motor sliders on the Run tab. Loading and saving
' collect command strings from both trees, then PerformOperation starts a BackgroundWorker and
' blocks on the modal frmProgress until the worker's completion handler sets its DialogResult. The
' worker loops send one command at a time with a 10 ms pause, bracketed by SetEmergency(500) and a
' ReleaseEmergency in Finally. Lock handling shares the fields isDeviceLocked, lockKey and dlgKey,
' and the key dialog is marshalled to the UI thread because it can be reached from a worker
' thread. The slider setters clamp, update their text boxes, mirror each other while chkJoin is
' checked, and funnel into SendSliderCommand, which throttles "!M" commands to at most one per 10
' ms.
Imports System.Threading
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.GUIHelpers
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.Controls
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports AxJKJoystick2Lib
Imports Ionic.Zip
Imports PrilaTro.JoystickHelpers
Imports Evrelio.Basic
Imports Evrelio.Basic.Interpreter
Imports System.Reflection
Imports PrilaTro.LanguageHelpers
Imports System.Globalization

Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements IRangeEditorSupport

    ''' <summary>
    ''' Runs on every tab change, and the order of its blocks matters: prevTab still holds the tab
    ''' that was selected before this change, because it is only updated on the last line.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        logoNumClicks = 0

        ' ResetSliders zeroes all three sliders, and because the selected tab is already TabRun it
        ' can send the zeroed "!M" command before "!go" goes out further down.
        If tabMain.SelectedTab Is TabRun Then
            ResetSliders()
            UpdateRunAndDiagTabs(True)

            ' The digital I/O timer only starts when a control board is known and the form is
            ' online, while the data-stream timer starts in every case.
            If Not timerDInOut.Enabled AndAlso ControlBoardType <> DeviceHelper.UnknownBoard AndAlso _
                Not chkWorkOffline.Checked Then
                timerDInOut.Enabled = True
            End If
            timerCheckDataStream.Enabled = True

        Else
            ' Every tab other than Run sends "# C" and waits 10 ms, even when the previous tab was
            ' not Run, and both Run-tab timers are then stopped.
            device.SendCommand("# C")
            Thread.Sleep(10)

            timerDInOut.Enabled = False
            timerCheckDataStream.Enabled = False
        End If

        If tabMain.SelectedTab Is TabConsole Then
            device.SendCommand("#")
        End If

        ' This fires only on a direct Run to Config move, sending "!m 0 0", waiting 50 ms, then
        ' sending "!ht".
        If prevTab Is TabRun Then
            If tabMain.SelectedTab Is TabConfig Then
                device.SendCommand("!m 0 0")
                Thread.Sleep(50)
                device.SendCommand("!ht")
            End If
        End If

        ' "!go" is sent on every entry to Run, after the slider reset above.
        If tabMain.SelectedTab Is TabRun Then
            device.SendCommand("!go")
        End If

        If tabMain.SelectedTab Is tpSyntax Then
            QueryConstantsList()

            Me.ActiveControl = syntaxEditor
            syntaxEditor.Focus()
        End If

        ' Called on every tab change, with a flag saying whether the syntax tab is the one now
        ' shown.
        syntaxEditor.ShowFileName(Me, My.Application.Info.ProductName, tabMain.SelectedTab Is tpSyntax)

        If tabMain.SelectedTab Is tpSdCard Then
            device.SendCommand("!r 0")
            QuerySDCardFiles()
        End If

        ' The diagnostics control is active only while its own tab is selected, and every other
        ' tab switches it off.
        If tabMain.SelectedTab Is tpDiagnostics Then
            diagnosticsControl.ResetSliders()
            diagnosticsControl.IsActive = True
            UpdateRunAndDiagTabs(True)
        Else
            diagnosticsControl.IsActive = False
        End If

        prevTab = tabMain.SelectedTab
    End Sub

    ''' <summary>
    ''' Does nothing when no control board is known or the form is offline. The controller type
    ''' defaults to PowerBoardType.
    ''' </summary>
    Private Sub QueryConstantsList()
        If ControlBoardType <> DeviceHelper.UnknownBoard AndAlso Not chkWorkOffline.Checked Then
            Dim controllerType As String = PowerBoardType

            ' IndexOf is case-sensitive and finds the first lowercase "v". For a label reading "ID
            ' v1.8b 01", the five characters from that point give "v1.8b".
            Dim index As Integer = lblFID.Text.IndexOf("v")
            If index >= 0 Then
                controllerType = lblFID.Text.Substring(index, 5)
            End If

            ' constantsList is replaced with a new list for controllerType before the three query
            ' commands are sent, and the emergency state is released in Finally even if a send
            ' throws.
            Try
                SetEmergency(500)

                constantsList = New Evrelio.MicroBasic.Compiler.Common.CompilerConstantsList(controllerType)

                'asks for a list of constant from the board:                
                device.SendCommand("|~")
                Thread.Sleep(10)

                'asks for a list of variables from the board:
                device.SendCommand("|!")
                Thread.Sleep(10)

                'asks for a list of functions from the board:
                device.SendCommand("|?")
                Thread.Sleep(10)

            Finally
                ReleaseEmergency()
            End Try

            timerChangeList.Enabled = True ' MUST be set as the last statement
        End If
    End Sub

    ''' <summary>
    ''' Assigns the worker to frmProgress and starts it with userState as e.Argument, then blocks in
    ''' ShowDialog. The returned value is whatever worker_RunWorkerCompleted writes: OK, Cancel or
    ''' Abort.
    ''' </summary>
    Private Function PerformOperation(ByVal caption As String, ByVal worker As BackgroundWorker, _
        ByVal userState As Object) As DialogResult

        frmProgress.Caption = caption
        frmProgress.Progress = 0
        frmProgress.Worker = worker
        worker.RunWorkerAsync(userState)

        Return frmProgress.ShowDialog(Me)
    End Function

    ''' <summary>
    ''' Reads the DialogResult left by the last operation. Cancel shows a fixed abort notice, Abort
    ''' appends the worker's exception text to message, and anything else shows message alone.
    ''' </summary>
    Private Sub ReportProgressError(ByVal message As String)
        If frmProgress.DialogResult = Windows.Forms.DialogResult.Cancel Then
            MsgBox("Operation aborted by user.")
        ElseIf frmProgress.DialogResult = Windows.Forms.DialogResult.Abort Then
            MsgBox(message & ControlChars.CrLf & frmProgress.ErrorMessage)
        Else
            MsgBox(message)
        End If

    End Sub

    ''' <summary>
    ''' Must be called from inside DoWork. Setting e.Cancel makes RunWorkerCompleted see Cancelled =
    ''' True, which maps to DialogResult.Cancel.
    ''' </summary>
    Private Function CheckCancellation(ByVal worker As BackgroundWorker, _
        ByVal e As DoWorkEventArgs) As Boolean
        If worker.CancellationPending Then
            e.Cancel = True
            Return True
        End If

        Return False
    End Function

    Private Sub worker_ProgressChanged(ByVal sender As Object, _
       ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
       Handles workerSaveToController.ProgressChanged, workerLoadFromController.ProgressChanged, workerDownloadCode.ProgressChanged
        ' Reports of 0 % are ignored. DoEvents lets the progress form repaint between reports.
        If e.ProgressPercentage > 0 Then
            frmProgress.Progress = e.ProgressPercentage
            Application.DoEvents()
        End If


    End Sub

    ''' <summary>
    ''' Maps the worker outcome onto frmProgress: cancellation gives Cancel, an exception gives
    ''' Abort with its message, and a normal finish gives OK. Setting DialogResult ends the
    ''' ShowDialog call in PerformOperation, which returns that value.
    ''' </summary>
    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles workerSaveToController.RunWorkerCompleted, workerLoadFromController.RunWorkerCompleted, workerDownloadCode.RunWorkerCompleted
        If e.Cancelled = True Then
            frmProgress.ErrorMessage = ""
            frmProgress.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ElseIf e.Error IsNot Nothing Then
            frmProgress.ErrorMessage = e.Error.Message
            frmProgress.DialogResult = System.Windows.Forms.DialogResult.Abort
        Else
            frmProgress.ErrorMessage = ""
            frmProgress.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

        frmProgress.Hide()
    End Sub

    ''' <summary>
    ''' Clears the flag, sends "?lk", then pauses 100 ms and pumps messages. No method here sets
    ''' isDeviceLocked to True, so callers read whatever other code has set during that pause.
    ''' </summary>
    Private Sub QueryDeviceLocked()
        isDeviceLocked = False

        device.SendCommand("?lk")

        Thread.Sleep(100)

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends the key as a decimal number after "%LK", followed by a 10 ms pause.
    ''' </summary>
    Private Sub LockDevice(ByVal key As Integer)
        device.SendCommand("%LK " & key)

        Thread.Sleep(10)
    End Sub

    ''' <summary>
    ''' Same pattern as LockDevice, but with "%UK". workerLoadFromController_DoWork sends this
    ''' before every request command.
    ''' </summary>
    Private Sub UnlockDevice(ByVal key As Integer)
        device.SendCommand("%UK " & key)

        Thread.Sleep(10)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through GetDeviceLockKey. It leaves the entered key in the field
    ''' dlgKey, or Nothing on cancel. RememberKey decides whether lockKey keeps that key for later
    ''' calls or is cleared.
    ''' </summary>
    Private Sub ShowGetLockKeyDialog()
        Dim getKeyForm As New ObtainLockKeyForm

        If getKeyForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            dlgKey = Nothing
            Return
        End If

        dlgKey = getKeyForm.UnlockKey

        If getKeyForm.RememberKey Then
            lockKey = dlgKey
        Else
            lockKey = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Invoke marshals the dialog to the UI thread, because this can be reached from
    ''' workerLoadFromController_DoWork on a worker thread. The result comes back through the shared
    ''' dlgKey field.
    ''' </summary>
    Private Function GetDeviceLockKey() As Integer?
        Dim getKeyDelegate As New MethodInvoker(AddressOf Me.ShowGetLockKeyDialog)
        Invoke(getKeyDelegate)

        If dlgKey Is Nothing Then
            Return Nothing
        End If

        Return dlgKey
    End Function

    ''' <summary>
    ''' Tries the remembered lockKey first and asks the user only when none is stored. After each
    ''' unlock attempt it re-queries the lock state and keeps prompting until the device reports
    ''' unlocked or the user cancels, in which case it returns Nothing. The locals named dlgKey
    ''' shadow the field of the same name.
    ''' </summary>
    Private Function GetCorrectLockKey() As Integer?
        Dim key As Integer

        If lockKey Is Nothing Then
            Dim dlgKey As Integer? = GetDeviceLockKey()
            If dlgKey Is Nothing Then
                Return Nothing
            End If

            key = dlgKey.Value
        Else
            key = lockKey
        End If

        UnlockDevice(key)

        QueryDeviceLocked()
        Do While isDeviceLocked
            Dim dlgKey As Integer? = GetDeviceLockKey()
            If dlgKey Is Nothing Then
                Return Nothing
            End If
            key = dlgKey.Value

            UnlockDevice(key)
            QueryDeviceLocked()
        Loop

        Return key
    End Function

    ''' <summary>
    ''' When the device is locked, the user must confirm and then prove the key through
    ''' GetCorrectLockKey before "%lk 0" is sent. Otherwise a new key is taken from
    ''' ChangeLockKeyForm and sent with "%lk".
    ''' </summary>
    Private Sub btnAddRemoveLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRemoveLock.Click
        QueryDeviceLocked()

        If isDeviceLocked Then
            If MsgBoxResult.Yes <> MsgBox("Are you sure you want to remove the lock key?", MsgBoxStyle.YesNo) Then Return
            If GetCorrectLockKey() Is Nothing Then Return

            device.SendCommand("%lk 0")
        Else
            Dim form As New ChangeLockKeyForm()
            If form.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            Dim key As Integer = form.LockKey
            If form.RememberKey Then
                lockKey = key
            Else
                lockKey = Nothing
            End If


            device.SendCommand("%lk " & key)
        End If

    End Sub

    ''' <summary>
    ''' Collects request commands from the control-board tree first and then the power-board tree,
    ''' skipping any board type that is unknown. When there is nothing to request, no worker is
    ''' started, and a non-OK result returns without a message.
    ''' </summary>
    Private Sub LoadFromController()
        If chkWorkOffline.Checked Then Return

        Dim commands As New StringCollection

        Dim lst As StringEnumerator

        If ControlBoardType <> DeviceHelper.UnknownBoard Then
            lst = TreeHelper.GetRequestCommands(treeControlBoard).GetEnumerator
            Do While lst.MoveNext
                commands.Add(lst.Current)
            Loop
        End If

        If PowerBoardType <> DeviceHelper.UnknownBoard Then
            lst = TreeHelper.GetRequestCommands(treePowerBoard).GetEnumerator
            Do While lst.MoveNext
                commands.Add(lst.Current)
            Loop
        End If

        If commands.Count > 0 Then
            Dim result As DialogResult = PerformOperation("Loading configuration from controller...", _
                workerLoadFromController, commands)
            If result <> Windows.Forms.DialogResult.OK Then Return
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. If the user cancels the key dialog, this returns without setting
    ''' e.Cancel, so the completion handler reports OK.
    ''' </summary>
    Private Sub workerLoadFromController_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerLoadFromController.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim commands As StringCollection = CType(e.Argument, StringCollection)

        QueryDeviceLocked()

        Dim locked As Boolean = False
        ' key stays 0 when the device is not locked, so UnlockDevice below then sends "%UK 0"
        ' ahead of every command.
        Dim key As Integer = 0
        If isDeviceLocked Then
            locked = True
            Dim dlgKey As Integer? = GetCorrectLockKey()
            If dlgKey Is Nothing Then Return

            key = dlgKey.Value
        End If

        Try
            SetEmergency(500)

            For i As Integer = 0 To commands.Count - 1
                If CheckCancellation(worker, e) Then Return

                UnlockDevice(key)
                device.SendCommand(commands(i))
                Thread.Sleep(10)

                ' The Double percentage is converted to Integer when passed. With 3 commands this
                ' gives 33.33 → 33, 66.67 → 67, then 100.
                worker.ReportProgress(100.0 * (i + 1) / commands.Count)
            Next

        Finally
            ReleaseEmergency()
        End Try
    End Sub

    Private Sub btnLoadFromController_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadFromController.Click
        LoadFromController()
    End Sub

    ''' <summary>
    ''' updatedOnly is passed straight through to TreeHelper.GetSetCommands for both trees. A non-OK
    ''' result from the progress dialog shows an error through ReportProgressError.
    ''' </summary>
    Private Sub SaveToController(ByVal updatedOnly As Boolean)
        If chkWorkOffline.Checked Then Return

        Dim commands As New StringCollection

        Dim lst As StringEnumerator

        If ControlBoardType <> DeviceHelper.UnknownBoard Then
            lst = TreeHelper.GetSetCommands(treeControlBoard, updatedOnly, True).GetEnumerator
            Do While lst.MoveNext
                commands.Add(lst.Current)
            Loop
        End If

        If PowerBoardType <> DeviceHelper.UnknownBoard Then
            lst = TreeHelper.GetSetCommands(treePowerBoard, updatedOnly, True).GetEnumerator
            Do While lst.MoveNext
                commands.Add(lst.Current)
            Loop
        End If

        If commands.Count > 0 Then
            Dim result As DialogResult = PerformOperation("Saving configuration to controller...", _
                workerSaveToController, commands)
            If result <> Windows.Forms.DialogResult.OK Then ReportProgressError("Unable to save configuration to controller.")

        End If
    End Sub

    Private Sub workerSaveToController_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerSaveToController.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim commands As StringCollection = CType(e.Argument, StringCollection)

        Try
            SetEmergency(500)

            ' A cancelled run returns through Finally after some commands have already been sent,
            ' and it skips the "%eesav" step below.
            For i As Integer = 0 To commands.Count - 1
                If CheckCancellation(worker, e) Then Return

                device.SendCommand(commands(i))
                Thread.Sleep(10)

                worker.ReportProgress(100.0 * (i + 1) / commands.Count)
            Next

            ' "%eesav" is sent once, only after every command in a non-empty list has gone out.
            If commands.Count > 0 Then
                device.SendCommand("%eesav")
                Thread.Sleep(10)
            End If

        Finally
            ReleaseEmergency()
        End Try
    End Sub

    Private Sub btnSaveToController_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveToController.Click
        ' The alias tree is rebuilt and reloaded before only the updated values are sent.
        TreeAliases = GetAliasesTree(True)
        LoadAliases()

        SaveToController(True)
    End Sub

    ''' <summary>
    ''' Serializes both trees into an XML DeviceProfile. Offline, FirmwareID is taken from the
    ''' power-board dropdown; online, it is the label text with firmwarePrefix stripped
    ''' case-insensitively. Any failure, including a serialization error, shows a message box.
    ''' </summary>
    Private Sub btnSaveToDisk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveToDisk.Click
        TreeAliases = GetAliasesTree(True)
        LoadAliases()

        If dlgSaveProfile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

        Try
            Dim profile As New TreeHelpers.DeviceProfile

            If chkWorkOffline.Checked Then
                profile.FirmwareID = ddlPowerBoard.SelectedItem
            Else
                profile.FirmwareID = lblFID.Text
                If profile.FirmwareID.StartsWith(firmwarePrefix, StringComparison.CurrentCultureIgnoreCase) Then
                    profile.FirmwareID = profile.FirmwareID.Substring(firmwarePrefix.Length)
                End If
            End If

            profile.ControlBoardTree = TreeHelper.GetDataTree(treeControlBoard)
            profile.PowerBoardTree = TreeHelper.GetDataTree(treePowerBoard)

            Dim ser As New System.Xml.Serialization.XmlSerializer(profile.GetType)
            ' StreamWriter overwrites any existing file at the chosen path.
            Using writer As New StreamWriter(dlgSaveProfile.FileName)
                ser.Serialize(writer, profile)
            End Using
        Catch ex As Exception
            MsgBox("Unable to save profile." & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lowercases the input and takes the first match of "v", digits, an optional dot, then digits,
    ''' parsing it with en-US rules so "." is the decimal separator. For example, "V1.8b" gives 1.8
    ''' and "v20" gives 20. "v2" gives Nothing, because the pattern needs at least two digits.
    ''' </summary>
    Private Function GetVersionNumber(ByVal input As String) As Double?
        If String.IsNullOrWhiteSpace(input) Then Return Nothing

        Dim culture As New CultureInfo("en-US")

        Dim pattern As String = "v[0-9]+\.?[0-9]+"
        Dim match As Match = Regex.Match(input.ToLower, pattern)
        If Not match.Success Then Return Nothing

        Return System.Convert.ToDouble(match.Value.Substring(1), culture)
    End Function

    ''' <summary>
    ''' Walks the node tree recursively. The one label is renamed before the gainsLookup check, so
    ''' the lookup sees the new name. A listed gain below 2000 is multiplied by 100000, so 3 becomes
    ''' 300000. A result under 500 is forced to 0, which covers any original value below 0.005,
    ''' including zero and negatives.
    ''' </summary>
    Private Sub FixGains(ByVal parentText As String, ByVal nodes As TextValueNodeCollection)
        If nodes Is Nothing Then Return

        For Each node As TextValueNode In nodes
            If node.Text.Trim.Equals("Torque Integral Proportional Gain", StringComparison.CurrentCultureIgnoreCase) Then
                node.Text = "Torque Integral Gain"
            End If

            If gainsLookup.Contains(node.Text) AndAlso node.Value IsNot Nothing Then
                If node.Value < 2000 Then
                    node.Value *= 100 * 1000

                    If node.Value < 500 Then
                        node.Value = 0

                    End If
                End If
            End If

            FixGains(node.Text, node.Nodes)
        Next
    End Sub


    ''' <summary>
    ''' currentVersion comes from the power-board dropdown and falls back to 2 when no version can
    ''' be parsed from it.
    ''' </summary>
    Private Sub btnLoadFromDisk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadFromDisk.Click
        Dim currentVersion As Double = If(GetVersionNumber(ddlPowerBoard.SelectedItem), 2)

        If dlgLoadProfile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

        Try
            Dim profile As New TreeHelpers.DeviceProfile
            Dim ser As New System.Xml.Serialization.XmlSerializer(profile.GetType)
            Using reader As New FileStream(dlgLoadProfile.FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                profile = CType(ser.Deserialize(reader), TreeHelpers.DeviceProfile)
            End Using

            ' A profile whose FirmwareID has no parsable version is treated as 1.8. It is
            ' therefore gain-converted whenever the current version is 2 or above.
            Dim profileVersion As Double = If(GetVersionNumber(profile.FirmwareID), 1.8)
            If currentVersion >= 2 AndAlso profileVersion < 2 Then
                FixGains("", profile.PowerBoardTree.Nodes)

            End If

            ' The trees are updated from the profile first, and then the aliases are rebuilt from
            ' the updated trees.
            TreeHelper.UpdateTreeWithData(treeControlBoard, profile.ControlBoardTree)
            TreeHelper.UpdateTreeWithData(treePowerBoard, profile.PowerBoardTree)

            TreeAliases = GetAliasesTree(True)
            LoadAliases()

            ' For index 1 and 2, the keys "MMOD/1" and "MMOD/2" are checked. When that value is
            ' not 5, "KPF/3" and "KIF/3" (for index 1) or "KPF/4" and "KIF/4" (for index 2) are
            ' set to 0. A missing MMOD key skips that index.
            Dim dict As Dictionary(Of String, LidorSystems.IntegralUI.Lists.TreeNode) = TreeHelper.ConstructDictionary(treePowerBoard)
            For index As Integer = 1 To 2
                If Not dict.ContainsKey("MMOD/" & index) Then
                    Continue For
                End If

                If TreeHelper.GetNodeValue(dict("MMOD/" & index)) = 5 Then Continue For

                If dict.ContainsKey("KPF/" & (index + 2)) Then
                    TreeHelper.SetNodeValue(dict("KPF/" & (index + 2)), 0)
                End If

                If dict.ContainsKey("KIF/" & (index + 2)) Then
                    TreeHelper.SetNodeValue(dict("KIF/" & (index + 2)), 0)
                End If
            Next

        Catch ex As Exception
            MsgBox("Unable to load profile." & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An LED that is Off sends "!D1" with its bit number, and one that is On sends "!D0". Any
    ''' other state sends nothing.
    ''' </summary>
    Private Sub Leds_LedClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim led As LedIndicator = CType(sender, LedIndicator)

        If led.State = LedStates.Off Then
            device.SendCommand("!D1 " & led.BitNumber)
        ElseIf led.State = LedStates.On Then
            device.SendCommand("!D0 " & led.BitNumber)
        End If
    End Sub

    ''' <summary>
    ''' Every listed button must carry its TextBox in Tag. Blank text sends nothing, but the box is
    ''' still selected and refocused so the same command can be resent quickly.
    ''' </summary>
    Private Sub SendButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles SendButton6.Click, SendButton5.Click, SendButton4.Click, SendButton3.Click, SendButton2.Click, SendButton1.Click, _
        SendButton10.Click, SendButton9.Click, SendButton8.Click, SendButton7.Click, btnSend1.Click, btnSend5.Click, btnSend4.Click, btnSend2.Click, btnSend3.Click
        Dim button As Button = CType(sender, Button)
        If button Is Nothing Then Return

        Dim textBox As TextBox = CType(button.Tag, TextBox)
        If textBox Is Nothing Then Return

        If textBox.Text.Trim <> "" Then
            device.SendCommand(textBox.Text.Trim)
        End If

        textBox.SelectAll()
        textBox.Focus()

        UpdateRunAndDiagTabs(True)
    End Sub

    ''' <summary>
    ''' The Enter key does the same as the matching send button. Setting e.Handled stops the TextBox
    ''' from processing the carriage return itself.
    ''' </summary>
    Private Sub TxData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TxData6.KeyPress, TxData5.KeyPress, TxData4.KeyPress, TxData3.KeyPress, TxData2.KeyPress, TxData1.KeyPress, _
        TxData10.KeyPress, TxData9.KeyPress, TxData8.KeyPress, TxData7.KeyPress, txtSend1.KeyPress, txtSend5.KeyPress, txtSend4.KeyPress, txtSend2.KeyPress, txtSend3.KeyPress
        If e.KeyChar = vbCr Then
            Dim textBox As TextBox = CType(sender, TextBox)
            If textBox Is Nothing Then Return

            If textBox.Text.Trim <> "" Then
                device.SendCommand(textBox.Text.Trim)
            End If

            textBox.SelectAll()
            textBox.Focus()

            UpdateRunAndDiagTabs(True)

            e.Handled = True
        End If
    End Sub

    Private Sub StopButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopButton.Click
        device.SendCommand("#")
    End Sub

    Private Sub GetAnaButon_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        device.SendCommand("~ana")
    End Sub

    Private Sub GetAdcButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        device.SendCommand("~adc")
    End Sub

    ''' <summary>
    ''' The range is applied only when enabling, so hiding the slider keeps its old range. Unlike
    ''' sliders 2 and 3, slider 1 also has a mute box and is mirrored into diagnosticsControl.
    ''' </summary>
    Private Sub EnableSlider1(ByVal enabled As Boolean, Optional ByVal min As Integer = -1000, Optional ByVal max As Integer = 1000)
        If enabled Then
            trkR2S1.Minimum = min
            trkR2S1.Maximum = max
        End If

        btnR2S1MinusMinus.Visible = enabled
        btnR2S1Minus.Visible = enabled
        txtR2S1Value.Visible = enabled
        chkR2S1Mute.Visible = enabled
        trkR2S1.Visible = enabled
        btnR2S1Plus.Visible = enabled
        btnR2S1PlusPlus.Visible = enabled
        btnR2S1Stop.Visible = enabled

        diagnosticsControl.EnableSlider1(enabled, min, max)
    End Sub

    Private Sub EnableSlider2(ByVal enabled As Boolean, Optional ByVal min As Integer = -1000, Optional ByVal max As Integer = 1000)
        If enabled Then
            trkR2S2.Minimum = min
            trkR2S2.Maximum = max
        End If

        btnR2S2MinusMinus.Visible = enabled
        btnR2S2Minus.Visible = enabled
        txtR2S2Value.Visible = enabled
        trkR2S2.Visible = enabled
        btnR2S2Plus.Visible = enabled
        btnR2S2PlusPlus.Visible = enabled
        btnR2S2Stop.Visible = enabled
        pnlMotor2.Visible = enabled
    End Sub

    Private Sub EnableSlider3(ByVal enabled As Boolean, Optional ByVal min As Integer = -1000, Optional ByVal max As Integer = 1000)
        If enabled Then
            trkR2S3.Minimum = min
            trkR2S3.Maximum = max
        End If

        btnR2S3MinusMinus.Visible = enabled
        btnR2S3Minus.Visible = enabled
        txtR2S3Value.Visible = enabled
        trkR2S3.Visible = enabled
        btnR2S3Plus.Visible = enabled
        btnR2S3PlusPlus.Visible = enabled
        btnR2S3Stop.Visible = enabled
        pnlMotor3.Visible = enabled
    End Sub

    ''' <summary>
    ''' Turning join on copies slider 1's value into sliders 2 and 3 without sending anything.
    ''' Turning it off leaves all values as they are.
    ''' </summary>
    Private Sub chkJoin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkJoin.CheckedChanged
        If chkJoin.Checked Then
            SetSlider2Value(trkR2S1.Value, False, False)
            SetSlider3Value(trkR2S1.Value, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is done during calibration or a script update, not even the reset.
    ''' </summary>
    Private Sub SendSliderCommand(Optional ByVal reset As Boolean = False)
        If isInCalibration OrElse isScriptUpdate Then Return

        ' A reset zeroes all three sliders without sending per slider, so the single command below
        ' carries the zeros.
        If reset Then
            SetSliderValue(0, False, False)
            SetSlider2Value(0, False, False)
            SetSlider3Value(0, False, False)
        End If

        If tabMain.SelectedTab Is TabRun Then
            ' Sends inside the 10 ms window are dropped, not queued. Only slider 1's mute box can
            ' suppress the command.
            If (DateTime.Now - lastSliderSend).TotalMilliseconds > 10 AndAlso Not chkWorkOffline.Checked AndAlso Not chkR2S1Mute.Checked Then
                ' MaximumCheckBoxes sets how many values follow "!M": with 2, sliders at 250 and
                ' -100 send "!M 250 -100". Any other count sends nothing but still resets the
                ' throttle timestamp.
                If TreeHelper.MaximumCheckBoxes = 1 Then
                    device.SendCommand("!M " & trkR2S1.Value.ToString())
                ElseIf TreeHelper.MaximumCheckBoxes = 2 Then
                    device.SendCommand("!M " & trkR2S1.Value.ToString() & " " & trkR2S2.Value.ToString())
                ElseIf TreeHelper.MaximumCheckBoxes = 3 Then
                    device.SendCommand("!M " & trkR2S1.Value.ToString() & " " & trkR2S2.Value.ToString() & " " & trkR2S3.Value.ToString())
                End If

                lastSliderSend = DateTime.Now
            End If
        End If
    End Sub

    Private Sub ResetSliders()
        SendSliderCommand(True)
    End Sub

    ''' <summary>
    ''' The value is clamped to the trackbar range, so 1200 on a -1000..1000 slider becomes 1000.
    ''' Joined calls pass isJoin = True so they do not mirror back here. Each joined call and this
    ''' one may call SendSliderCommand, and its 10 ms throttle decides which of them actually sends.
    ''' </summary>
    Private Sub SetSliderValue(ByVal value As Integer, ByVal sendCommand As Boolean, Optional ByVal isJoin As Boolean = False)
        If value > trkR2S1.Maximum Then value = trkR2S1.Maximum
        If value < trkR2S1.Minimum Then value = trkR2S1.Minimum

        trkR2S1.Value = value
        txtR2S1Value.Text = value.ToString()

        If Not isJoin And chkJoin.Checked Then
            SetSlider2Value(value, sendCommand, True)
            SetSlider3Value(value, sendCommand, True)
        End If

        If sendCommand Then SendSliderCommand(False)
    End Sub

    ''' <summary>
    ''' The guard only stops stepping from the limit itself. An overshoot, such as 950 plus a
    ''' LargeChange of 100, is clamped to 1000 by SetSliderValue.
    ''' </summary>
    Private Sub btnR2S1MinusMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S1MinusMinus.Click
        If trkR2S1.Value > trkR2S1.Minimum Then
            SetSliderValue(trkR2S1.Value - trkR2S1.LargeChange, True, False)
        End If
    End Sub

    Private Sub btnR2S1Minus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S1Minus.Click
        If trkR2S1.Value > trkR2S1.Minimum Then
            SetSliderValue(trkR2S1.Value - trkR2S1.SmallChange, True, False)
        End If
    End Sub

    Private Sub btnR2S1PlusPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S1PlusPlus.Click
        If trkR2S1.Value < trkR2S1.Maximum Then
            SetSliderValue(trkR2S1.Value + trkR2S1.LargeChange, True, False)
        End If
    End Sub

    Private Sub btnR2S1Plus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S1Plus.Click
        If trkR2S1.Value < trkR2S1.Maximum Then
            SetSliderValue(trkR2S1.Value + trkR2S1.SmallChange, True, False)
        End If
    End Sub

    Private Sub btnR2S1Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S1Stop.Click
        SetSliderValue(0, True, False)
    End Sub

    ''' <summary>
    ''' Re-applies the trackbar's own value so the text box, joined sliders and command all follow
    ''' the drag.
    ''' </summary>
    Private Sub trkR2S1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkR2S1.Scroll
        SetSliderValue(trkR2S1.Value, True, False)
    End Sub

    ''' <summary>
    ''' Unparsable text is replaced with the slider's current value. Parsable text is clamped by
    ''' SetSliderValue, so "5000" shows as 1000 on the default range.
    ''' </summary>
    Private Sub txtR2S1ValueUpdate()
        Dim value As Integer
        If Integer.TryParse(txtR2S1Value.Text, value) Then
            SetSliderValue(value, True, False)
        Else
            txtR2S1Value.Text = trkR2S1.Value.ToString()
        End If
    End Sub

    Private Sub txtR2S1Value_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S1Value.Enter
        txtR2S1Value.SelectAll()
    End Sub

    Private Sub txtR2S1Value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S1Value.Leave
        txtR2S1ValueUpdate()
    End Sub

    ''' <summary>
    ''' Enter commits the typed value and reselects the text for the next entry. Leaving the box
    ''' commits it as well.
    ''' </summary>
    Private Sub txtR2S1Value_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtR2S1Value.KeyPress
        If e.KeyChar = vbCr Then
            txtR2S1ValueUpdate()
            txtR2S1Value.SelectAll()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SetSliderValue for slider 2. When joined, it pushes the value to sliders 1 and 3
    ''' with isJoin = True.
    ''' </summary>
    Private Sub SetSlider2Value(ByVal value As Integer, ByVal sendCommand As Boolean, Optional ByVal isJoin As Boolean = False)
        If value > trkR2S2.Maximum Then value = trkR2S2.Maximum
        If value < trkR2S2.Minimum Then value = trkR2S2.Minimum

        trkR2S2.Value = value
        txtR2S2Value.Text = value.ToString()

        If Not isJoin And chkJoin.Checked Then
            SetSliderValue(value, sendCommand, True)
            SetSlider3Value(value, sendCommand, True)
        End If

        If sendCommand Then SendSliderCommand(False)
    End Sub

    ''' <summary>
    ''' The slider 2 buttons follow the same step, limit-guard and clamp pattern as slider 1's
    ''' buttons.
    ''' </summary>
    Private Sub btnR2S2MinusMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S2MinusMinus.Click
        If trkR2S2.Value > trkR2S2.Minimum Then
            SetSlider2Value(trkR2S2.Value - trkR2S2.LargeChange, True, False)
        End If
    End Sub

    Private Sub btnR2S2Minus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S2Minus.Click
        If trkR2S2.Value > trkR2S2.Minimum Then
            SetSlider2Value(trkR2S2.Value - trkR2S2.SmallChange, True, False)
        End If
    End Sub

    Private Sub btnR2S2PlusPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S2PlusPlus.Click
        If trkR2S2.Value < trkR2S2.Maximum Then
            SetSlider2Value(trkR2S2.Value + trkR2S2.LargeChange, True, False)
        End If
    End Sub

    Private Sub btnR2S2Plus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S2Plus.Click
        If trkR2S2.Value < trkR2S2.Maximum Then
            SetSlider2Value(trkR2S2.Value + trkR2S2.SmallChange, True, False)
        End If
    End Sub

    Private Sub btnR2S2Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S2Stop.Click
        SetSlider2Value(0, True, False)
    End Sub

    Private Sub trkR2S2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkR2S2.Scroll
        SetSlider2Value(trkR2S2.Value, True, False)
    End Sub

End Class
