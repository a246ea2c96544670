' Implements the script, SD card and device-operation side of the main form: alias-driven captions
' for the I/O lists and tree, the pinout window, chart feed resets, script download,
' run/stop/restart, clock setting and SD card file management. Script download has one fixed
' order. A hold command is placed first, the script is stopped, and workerDownloadCode sends each
' line and waits for a handshake reply before sending the next. The SD card operations share one
' pattern. A ProcessingDialog runs a task handler in the background, which detaches the form's
' normal device_DeviceCommand handler, suspends discovery and attaches a local lambda that records
' replies. It then sends one command and polls for a "+" or "-" reply, and restores the original
' handler in a Finally block.
Imports Evrelio.Controllers.Cmd
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.DeviceHelpers.DeviceHelper
Imports PrilaTro.EthernetHelpers
Imports PrilaTro.TreeDesigner
Imports PrilaTro.TreeDesigner.Dialogs
Imports PrilaTro.TreeDesigner.UserControls
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.Controls

Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements IRangeEditorSupport

#Region " Globals "

#Region " Members "

    ''' <summary>
    ''' Board configuration whose pinout settings decide whether btnViewPinout can open a pinout
    ''' window.
    ''' </summary>
    Dim controlBoardConfig As TreeConfig

#End Region ' Members

#Region " Properties "

#End Region ' Properties

#End Region ' Globals

#Region " Utilities "

    ''' <summary>
    ''' Labels every I/O list item and tree node from TreeAliases, under a lock so concurrent
    ''' reloads cannot interleave caption updates.
    ''' </summary>
    Private Sub LoadAliases()
        SyncLock lkLoadAliases
            ' set up the labels
            Dim aliases As System.Collections.Specialized.StringDictionary = Me.TreeAliases
            Dim commandsList As StringCollection = Nothing
            ' Alias keys have the form board type, slash, channel type and 1-based index; for
            ' example, with ControlBoardType "B" the third digital input is looked up as "B/DIn3".
            Dim keyPrefix As String = ControlBoardType & "/"
            Dim commandType As String = ""
            Dim s As String = ""
            Dim key As String = ""

            commandType = "DIn"
            commandsList = New StringCollection()
            ' Digital inputs are the only list captioned in bulk through SetCaptions, so the
            ' captions are gathered first; each falls back to the plain name, such as "DIn3", when
            ' its alias is missing or empty.
            For i As Integer = 1 To lstDigitalInputs.NumLeds
                s = commandType & i.ToString
                key = keyPrefix & commandType & i.ToString
                If aliases.ContainsKey(key) AndAlso (Not String.IsNullOrEmpty(aliases(key))) Then
                    s = aliases(key)
                End If
                commandsList.Add(s)
            Next
            lstDigitalInputs.SetCaptions(commandsList)

            commandType = "DOut"
            ' Items are 0-based while channel names are 1-based, hence Items(i - 1).
            For i As Integer = 1 To lstDigitalOutputs.ItemsCount
                s = commandType & i.ToString
                key = keyPrefix & commandType & i.ToString
                If aliases.ContainsKey(key) AndAlso (Not String.IsNullOrEmpty(aliases(key))) Then
                    s = aliases(key)
                End If
                lstDigitalOutputs.Items(i - 1).Caption = s
            Next

            commandType = "AIn"
            For i As Integer = 1 To lstAnalogInputs.ItemsCount
                s = commandType & i.ToString
                key = keyPrefix & commandType & i.ToString
                If aliases.ContainsKey(key) AndAlso (Not String.IsNullOrEmpty(aliases(key))) Then
                    s = aliases(key)
                End If
                lstAnalogInputs.Items(i - 1).Caption = s
            Next

            commandType = "PIn"
            For i As Integer = 1 To lstPulseInputs.ItemsCount
                s = commandType & i.ToString
                key = keyPrefix & commandType & i.ToString
                If aliases.ContainsKey(key) AndAlso (Not String.IsNullOrEmpty(aliases(key))) Then
                    s = aliases(key)
                End If
                lstPulseInputs.Items(i - 1).Caption = s
            Next

            ' set up the main tree
            treeControlBoard.SuspendLayout()
            ' Layout, painting and updates stay suspended while many nodes change, and are resumed
            ' in the same order at the end.
            treeControlBoard.SuspendPaint()
            treeControlBoard.SuspendUpdate()
            For Each section As LidorSystems.IntegralUI.Lists.TreeNode In treeControlBoard.Nodes
                commandType = String.Empty
                ' Section headers are matched after trimming and lowercasing, so " Digital Inputs
                ' " matches; a section with any other text keeps an empty commandType and is
                ' skipped.
                Select Case section.Text.Trim.ToLower
                    Case "digital inputs"
                        commandType = "DIn"
                    Case "digital outputs"
                        commandType = "DOut"
                    Case "analog inputs"
                        commandType = "AIn"
                    Case "pulse inputs"
                        commandType = "PIn"
                End Select

                If commandType <> String.Empty Then
                    For i As Integer = 1 To section.Nodes.Count
                        Dim currentCaption As String = ""
                        s = commandType & i.ToString
                        key = keyPrefix & commandType & i.ToString
                        ' Unlike the list loops, an alias that exists but is empty is still used
                        ' here, and a missing alias leaves currentCaption empty rather than
                        ' falling back to the channel name.
                        If aliases.ContainsKey(key) Then
                            currentCaption = aliases(key)
                        End If

                        Dim node As LidorSystems.IntegralUI.Lists.TreeNode = section.Nodes(i - 1)
                        ' Nodes that have no editable control yet get a string NodeConfig with
                        ' empty command text and a NodeStringTextBox, and their text is reset to
                        ' the channel name, such as "PIn2", before the caption is applied.
                        If Not (TypeOf node.Control Is INodeControl) Then
                            Dim nc As New NodeConfig
                            nc.Command = New DeviceCommand
                            nc.Command.CommandText = ""
                            nc.Command.ArgumentType = DeviceCommandArgumentsType.String
                            nc.ControlType = ControlType.StringTextBox
                            node.Tag = nc
                            Dim tb As New NodeStringTextBox()
                            node.Control = tb
                            node.Text = s
                        End If

                        TreeHelper.SetNodeText(node, currentCaption, False)
                    Next
                End If
            Next
            treeControlBoard.ResumeLayout()
            treeControlBoard.ResumePaint()
            treeControlBoard.ResumeUpdate()
        End SyncLock
    End Sub

    ''' <summary>
    ''' If a pinout window is already visible, it is restored from minimized and brought forward
    ''' instead of being created again.
    ''' </summary>
    Private Sub btnViewPinout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewPinout.Click
        If frmPinout IsNot Nothing AndAlso frmPinout.Visible Then
            If frmPinout.WindowState = FormWindowState.Minimized Then
                frmPinout.WindowState = FormWindowState.Normal
            End If
            frmPinout.Activate()
            Exit Sub
        End If

        ' A new window is created only when the board configuration has a pinout set; it receives
        ' the current alias tree so its labels match the main form.
        If controlBoardConfig IsNot Nothing AndAlso controlBoardConfig.PinoutForm IsNot Nothing AndAlso controlBoardConfig.PinoutForm.IsPinoutSet Then
            frmPinout = controlBoardConfig.CreatePinoutForm()
            If frmPinout Is Nothing Then Exit Sub
            frmPinout.SetAliases(ControlBoardType, GetAliasesTree(False))
            frmPinout.Show()
        Else
            If frmPinout IsNot Nothing AndAlso frmPinout.Visible Then
                frmPinout.Close()
                frmPinout = Nothing
            End If
        End If
    End Sub

#Region " Chart "

    ''' <summary>
    ''' Runs only with a known board, while online and with the Run tab selected.
    ''' </summary>
    Private Sub chartFeeder_ChartCleared(ByVal sender As Object, ByVal e As System.EventArgs) Handles chartFeeder.ChartCleared
        If ControlBoardType = DeviceHelper.UnknownBoard OrElse chkWorkOffline.Checked Then Exit Sub
        If tabMain.SelectedTab IsNot TabRun Then Exit Sub

        ' manage the feeds
        device.SendCommand("# C")
        Threading.Thread.Sleep(10)
        SyncLock chartFeeder.lkChannels
            For Each cmd As String In chartFeeder.ActiveChannels.Keys
                device.PopAllCommandsAndClear(cmd)
            Next
        End SyncLock
        If chartFeeder.QueryString <> "" Then device.SendCommand(chartFeeder.QueryString)
    End Sub

#End Region ' Chart

    ''' <summary>
    ''' Sends "?CL" and waits 50 ms so the node list can arrive before the selection dialog opens;
    ''' cancelling the dialog yields -1, which the download handler treats as abort.
    ''' </summary>
    Private Function GetRemoteNode() As String
        SendCommand("?CL")
        Threading.Thread.Sleep(50)
        If dlgSelectNode.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return -1

        Return dlgSelectNode.SelectedNode
    End Function

#End Region ' Utilities

#Region " Syntax Editor "
    Private Sub syntaxEditor_DeviceDownloadRequest(sender As Object, e As Evrelio.MicroBasic.DeviceDownloadRequestEventArgs) Handles syntaxEditor.DeviceDownloadRequest
        If e.Commands.Count = 0 Then Exit Sub
        Dim commandList As New List(Of String)
        Dim text As String = "Downloading code to device..."
        Dim nodeID As Integer = -1

        ' This is a remote download
        If e.IsRemoteUpdate Then
            nodeID = GetRemoteNode()
            If nodeID < 0 Then Exit Sub
            ' The node id is written as two uppercase hex digits, so node 10 gives "@0A%SLD
            ' 321654987".
            commandList.Add(String.Format("@{0:X2}%SLD 321654987", nodeID))
            text = String.Format("Downloading code to node {0:X2}...", nodeID)
        Else
            commandList.Add("%SLD 321654987")
        End If
        Try
            ' A remote node gets "!EX" and a 500 ms wait before download; a local download goes
            ' through SetEmergency(500) instead.
            If e.IsRemoteUpdate Then
                device.SendCommand(String.Format("@{0:X2}!EX", nodeID))
                System.Threading.Thread.Sleep(500)
            Else
                SetEmergency(500)
            End If
            commandList.AddRange(e.Commands)
            Dim result As DialogResult = PerformOperation(text, workerDownloadCode, commandList)
            If result <> Windows.Forms.DialogResult.OK Then
                ReportProgressError("")
                Exit Sub
            End If
        Finally
            If e.IsRemoteUpdate Then
                device.SendCommand(String.Format("@{0:X2}!MG", nodeID))
            Else
                ReleaseEmergency()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Programs under 1024 tokens pass without any license check; a valid license also skips the
    ''' prompt.
    ''' </summary>
    Private Sub syntaxEditor_LicenseChecking(sender As Object, e As Evrelio.MicroBasic.LicenseCheckEventArgs) Handles syntaxEditor.LicenseChecking
        If e.Tokens.Length < 1024 Then Exit Sub
        Dim status As RoboLicense.LicenseStatus = RoboLicense.SecurityHelper.GetLicenseStatus(RoboLicense.AppFeatures.SyntaxEditor, Nothing)
        If status = RoboLicense.LicenseStatus.Valid Then Exit Sub
        Dim msg As String
        ' The size is tokens divided by 1024 with up to two decimals; for example, 2560 tokens
        ' shows as 2.5 KB. Declining the confirmation cancels the download.
        msg = String.Format("The program size is abount {0:0.##} KB." & vbCrLf & "Downloading this amount requires license from Evrelio." & vbCrLf & status.ToString, e.Tokens.Length / 1024)
        If Not RoboLicense.SecurityHelper.ConfirmLicense(Me, RoboLicense.AppFeatures.SyntaxEditor, msg) Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

#Region " Download Updated Code to Controller "
    ''' <summary>
    ''' Runs on the background worker. e.Argument is the full command list, hold command included,
    ''' and the script is stopped with "!r 0" before anything is sent.
    ''' </summary>
    Private Sub workerDownloadCode_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerDownloadCode.DoWork
        Dim worker As BackgroundWorker = sender
        Dim codeToDownload As List(Of String) = e.Argument
        Me.SendCommand("!r 0")

        For line As Integer = 0 To codeToDownload.Count - 1

            ' Cancellation is checked between lines only, never during the wait for a reply.
            If Me.CheckCancellation(worker, e) Then Exit Sub
            ' Clears any stale +/- reply first, so that a reply left over from a previous line
            ' cannot be taken as the reply to this one.
            device.PopAllCommandsAndClear(RoboRunDevice.PlusMinusResponse)
            device.SendCommand(codeToDownload(line))

            Dim timeout As Integer = 300
            ' Polls 301 times at 10 ms, about 3 seconds per line, before timing out.
            For i As Integer = 0 To timeout
                System.Threading.Thread.Sleep(10)
                Dim response As String = device.PopLastCommandAndClear(RoboRunDevice.PlusMinusResponse)
                ' For the first line only "HLD" ends the wait; any other reply keeps polling until
                ' timeout. For later lines "+" moves on and "-" aborts the whole download.
                If line = 0 Then
                    If response = "HLD" Then
                        Exit For
                    ElseIf i = timeout Then
                        Throw New Exception("Timeout error while entering receive mode. Download aborted")
                    End If
                Else
                    If response = "+" Then
                        Exit For
                    ElseIf response = "-" Then
                        Throw New Exception("Script storage error. Download aborted")
                    ElseIf i = timeout Then
                        'we timed out. we don't know what we should do...
                        Throw New Exception("Timeout error while loading script to controller. Download aborted")
                    End If
                End If
            Next
            ' Progress is the percentage of lines sent; for example, 3 of 4 lines gives 75. The
            ' Double result is converted to Integer, so 1 of 3 gives 33.
            worker.ReportProgress(100 * (line + 1) / codeToDownload.Count)
        Next
    End Sub

    ''' <summary>
    ''' With unsaved editor changes, switches to the syntax tab before asking, and declining the
    ''' save prompt keeps the form open.
    ''' </summary>
    Private Sub Roborun_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If syntaxEditor.HasChanged Then
            tabMain.SelectedTab = tpSyntax
            tpSyntax.Focus()
            If Not syntaxEditor.ConfirmSave() Then
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub
#End Region

#End Region

#Region " Constants "

    ''' <summary>
    ''' Acts as a one-shot: the timer disables itself and then pushes the constants to the editor
    ''' and saves them to settings. This happens only when the config, command and value lists are
    ''' all non-empty.
    ''' </summary>
    Private Sub timerChangeList_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerChangeList.Tick
        timerChangeList.Enabled = False
        If (constantsList.ConfigList.List.Count > 0) AndAlso (constantsList.CommandsList.List.Count > 0) AndAlso (constantsList.ValuesList.List.Count > 0) Then
            syntaxEditor.AddConstantList(constantsList)
            My.Settings.ConstantsList = constantsList.ToXmlString
            My.Settings.Save()
        End If
    End Sub
#End Region

#Region " Operations "

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        ' The three buttons send "!r", "!r 0" and "!r 2" and return focus to the tabs; "!r 0" is
        ' the same stop command the download worker sends first.
        device.SendCommand("!r")
        tabMain.Focus()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        device.SendCommand("!r 0")
        tabMain.Focus()
    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        device.SendCommand("!r 2")
        tabMain.Focus()
    End Sub

    ''' <summary>
    ''' Loads every line of the chosen file as one command, in order, and prepends the lowercase
    ''' hold command that the worker expects a "HLD" reply to.
    ''' </summary>
    Private Sub btnUpdateScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateScript.Click
        Dim openFileDialog As New OpenFileDialog
        openFileDialog.Filter = "Hex Files (*.hex)|*.hex|All Files (*.*)|*.*"
        If openFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim commands As New List(Of String)
        Dim result As DialogResult
        For Each cmd As String In IO.File.ReadAllLines(openFileDialog.FileName)
            commands.Add(cmd)
        Next

        commands.Insert(0, "%sld 321654987")
        ' isScriptUpdate is set only for the duration of this download and cleared afterwards.
        isScriptUpdate = True
        Me.SendCommand("!r 0")
        result = PerformOperation("Downloading code to device...", workerDownloadCode, commands)
        isScriptUpdate = False

        If result <> Windows.Forms.DialogResult.OK Then
            ReportProgressError("")
            Exit Sub
        End If
        ' all done
    End Sub

#Region " Clock Setting "
    ''' <summary>
    ''' Device time is whole seconds since 2000-01-01; for example, 2000-01-02 00:00 gives 86400.
    ''' CInt rounds fractional seconds and throws once the value exceeds the Int32 range, about 68
    ''' years after the base date.
    ''' </summary>
    Protected Function ConvertToDeviceTime(ByVal time As Date) As Integer
        Return CInt((time - New Date(2000, 1, 1)).TotalSeconds)
    End Function

    ''' <summary>
    ''' Inverse of ConvertToDeviceTime, adding the seconds to the same 2000-01-01 base.
    ''' </summary>
    Protected Function ConvertFromDeviceTime(ByVal time As Integer) As Date
        Return New Date(2000, 1, 1).AddSeconds(time)
    End Function
    ''' <summary>
    ''' Only sends the "?TM" query; this method does not wait for or read the reply.
    ''' </summary>
    Private Sub btnGetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetTime.Click
        device.SendCommand("?TM")
        txtTime.Focus()
    End Sub

    Private Sub btnSetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetTime.Click
        ' The clock is read once, so all six fields come from the same moment even though they are
        ' sent separately.
        Dim time As DateTime = DateTime.Now

        ' Fields 0 to 5 are seconds, minutes, 24-hour hours, day, month and four-digit year, each
        ' sent as a separate command with a 10 ms gap.
        Me.SendCommand("%STIME 0 " & time.ToString("ss"))
        Threading.Thread.Sleep(10)
        Me.SendCommand("%STIME 1 " & time.ToString("mm"))
        Threading.Thread.Sleep(10)
        Me.SendCommand("%STIME 2 " & time.ToString("HH"))
        Threading.Thread.Sleep(10)
        Me.SendCommand("%STIME 3 " & time.ToString("dd"))
        Threading.Thread.Sleep(10)
        Me.SendCommand("%STIME 4 " & time.ToString("MM"))
        Threading.Thread.Sleep(10)
        Me.SendCommand("%STIME 5 " & time.ToString("yyyy"))
        txtTime.Focus()

    End Sub
#End Region

#End Region

#Region " SD Card "

#Region " Utilities "
    ''' <summary>
    ''' Clears the viewer first, so a failed listing leaves it empty. The "%sdir" command runs as a
    ''' background task, and any error ends with a message box instead of an update.
    ''' </summary>
    Private Sub QuerySDCardFiles()
        fileViewer.Clear()
        Dim task As New ProcessingDialog(True, False)
        AddHandler task.TaskPerforming, AddressOf listingFilesTask_TaskPerforming
        Dim result As DialogResult = task.PerformTask(Me, "%sdir", "Listing files...", "SD Card")
        If result = Windows.Forms.DialogResult.Abort Then
            MsgBox("An error occurred while trying to list SD Card files." & vbCrLf & task.WorkerError.Message)
            Exit Sub
        End If
        fileViewer.SetFiles(task.WorkerResult)
    End Sub
#End Region


#Region " List Files "
    ''' <summary>
    ''' Every non-+/- line received while the command runs is taken as one file entry; the +/- line
    ''' marks the end.
    ''' </summary>
    Private Sub listingFilesTask_TaskPerforming(ByVal task As BackgroundTask, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim command As String = e.Argument
        Dim files As List(Of String) = New List(Of String)
        Dim response As String = ""
        Dim cmdHandler As DeviceCommandHandler = Nothing
        cmdHandler = New DeviceCommandHandler(
            Sub(sender As Object, e2 As DeviceCommandEventArgs)
                If e2.Command = RoboRunDevice.PlusMinusResponse Then
                    response = e2.Arguments
                Else
                    files.Add(e2.Arguments)
                End If
            End Sub)

        Try
            ' The form's normal handler is detached and discovery suspended, with a 100 ms pause,
            ' so that the listing lines reach only this task's handler.
            RemoveHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = True
            System.Threading.Thread.Sleep(100)
            AddHandler device.DeviceCommand, cmdHandler

            device.SendCommand(command)

            Dim lastCount As Integer = 0
            Dim counter As Integer = 0
            Do
                If response <> String.Empty Then Exit Do
                ' The counter measures consecutive 100 ms polls with no new entries. It resets
                ' whenever the list grows, so a long listing only times out after about 2 seconds
                ' of silence.
                If lastCount = files.Count Then
                    counter += 1
                Else
                    counter = 0
                End If

                If counter > 20 Then
                    Throw New Exception("Time out occurred while trying file listing.")
                End If
                Threading.Thread.Sleep(100)
                lastCount = files.Count
            Loop
            ' A "-" final reply means the device rejected the listing.
            If response = "-" Then
                Throw New Exception("File listing command failed.")
            End If
        Finally
            RemoveHandler device.DeviceCommand, cmdHandler
            AddHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = False
        End Try

        e.Result = files
    End Sub

    ''' <summary>
    ''' The request arguments are not filled in; results reach the viewer through SetFiles in
    ''' QuerySDCardFiles.
    ''' </summary>
    Private Sub fileViewer_FileListRequest(ByVal sender As Object, ByVal e As TreeDesigner.RequestEventArgs(Of System.Collections.Generic.List(Of String))) Handles fileViewer.FileListRequest
        QuerySDCardFiles()

    End Sub
#End Region

#Region " Read File "
    ''' <summary>
    ''' e.Data carries the file name in and the file contents out; IsSucceeded is set only after a
    ''' task that did not abort.
    ''' </summary>
    Private Sub fileViewer_FileRequest(ByVal sender As Object, ByVal e As RequestEventArgs(Of String)) Handles fileViewer.FileRequest
        Dim task As New ProcessingDialog(True, False)
        AddHandler task.TaskPerforming, AddressOf readingFileTask_TaskPerforming
        Dim result As DialogResult = task.PerformTask(Me, e.Data, String.Format("Reading '{0}'...", fileViewer.FormatFileName(e.Data)), "SD Card")

        If result = Windows.Forms.DialogResult.Abort Then
            MsgBox("An error occurred while reading file." & vbCrLf & task.WorkerError.Message)
            Exit Sub
        End If

        e.Data = task.WorkerResult
        e.IsSucceeded = True

    End Sub


    Private Sub readingFileTask_TaskPerforming(ByVal task As BackgroundTask, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' The file name is wrapped in double quotes in the "%sread" command.
        Dim command = String.Format("%sread ""{0}""", e.Argument)
        Dim fileBuilder As New StringBuilder
        Dim response As String = ""
        Dim cmdHandler As DeviceCommandHandler = Nothing
        cmdHandler = New DeviceCommandHandler(
            Sub(sender As Object, e2 As DeviceCommandEventArgs)
                ' The lock is shared with the polling loop, which reads the builder's length while
                ' this handler appends lines from another thread.
                SyncLock readingFileTaskLock
                    If e2.Command = RoboRunDevice.PlusMinusResponse Then
                        response = e2.Arguments
                    Else
                        ' AppendLine adds a line break after every received line, so the result
                        ' always ends with one when any line arrived.
                        fileBuilder.AppendLine(e2.Arguments)
                    End If
                End SyncLock
            End Sub)

        Try
            RemoveHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = True
            System.Threading.Thread.Sleep(100)
            AddHandler device.DeviceCommand, cmdHandler

            device.SendCommand(command)

            Dim lastCount As Integer = 0
            Dim counter As Integer = 0
            Do
                Dim currentCount As Integer = lastCount

                SyncLock readingFileTaskLock
                    currentCount = fileBuilder.Length
                End SyncLock
                task.SetDetails(String.Format("{0:#,###,###,###,###} character(s) read.", currentCount))

                If response <> String.Empty Then Exit Do

                If lastCount = currentCount Then
                    counter += 1
                Else
                    counter = 0
                End If

                ' More than 20 polls with no growth, about 2 seconds, ends the read with a
                ' timeout.
                If counter > 20 Then
                    Throw New Exception("Time out occurred while reading file.")
                End If
                Threading.Thread.Sleep(100)
                lastCount = currentCount

            Loop
            If response = "-" Then
                Throw New Exception("File reading command failed.")
            End If
        Finally
            RemoveHandler device.DeviceCommand, cmdHandler
            AddHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = False
        End Try

        e.Result = fileBuilder.ToString
    End Sub

#End Region

#Region " Delete File "

    ''' <summary>
    ''' The prompt states how many files are selected, and any answer other than Yes leaves the card
    ''' untouched.
    ''' </summary>
    Private Sub fileViewer_FileDeleteRequest(ByVal sender As Object, ByVal e As RequestEventArgs(Of List(Of String))) Handles fileViewer.FileDeleteRequest
        Dim msg As String = String.Format("Are you sure you want to delete those {0} files?", e.Data.Count)
        Dim result As DialogResult = MessageBox.Show(Me, msg, "SD Card", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        If result <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim task As New ProcessingDialog(True, False)
        AddHandler task.TaskPerforming, AddressOf deletingTask_TaskPerforming
        Dim files As List(Of String) = e.Data
        ' The error text is cleared before the task runs, so failures from an earlier delete are
        ' not reported again.
        deletingErrorText = ""
        result = task.PerformTask(Me, e.Data, "Deleting Files...", "SD Card")

        If result = Windows.Forms.DialogResult.Abort Then
            MsgBox("An error occurred while trying to delete SD Card files." & vbCrLf & task.WorkerError.Message)
            Exit Sub
        End If
        ' Files missing from the returned list are the ones that failed; their count and the
        ' per-file reasons collected by the task are shown together.
        Dim deletedFiles As List(Of String) = task.WorkerResult
        fileViewer.RemoveFiles(deletedFiles)
        If files.Count > deletedFiles.Count Then
            MsgBox(String.Format("Failed to delete the following {0} file(s):{1}{2}", files.Count - deletedFiles.Count, Environment.NewLine, deletingErrorText))
        End If
    End Sub

    ''' <summary>
    ''' Deletes files one by one. A failed file is recorded and skipped rather than aborting, so the
    ''' result holds only the files that were actually deleted.
    ''' </summary>
    Private Sub deletingTask_TaskPerforming(ByVal task As BackgroundTask, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim response As String = ""

        Dim filesToDelete As List(Of String) = e.Argument
        Dim deletedFiles As New List(Of String)
        Dim sbDeletingError As New StringBuilder
        Dim cmdHandler As DeviceCommandHandler = Nothing
        Dim command As String = "%%%%%%%"
        deletingErrorText = ""

        ' The progress bar runs from 0 to the number of files and advances once per file, whatever
        ' its outcome.
        task.SetProgressStyle(ProgressBarStyle.Continuous)
        task.SetProgress(0, filesToDelete.Count)

        cmdHandler = New DeviceCommandHandler(
            Sub(sender As Object, e2 As DeviceCommandEventArgs)
                If e2.Command = RoboRunDevice.PlusMinusResponse Then
                    response = e2.Arguments
                End If
            End Sub)

        Try
            RemoveHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = True
            System.Threading.Thread.Sleep(100)
            AddHandler device.DeviceCommand, cmdHandler

            For fileIndex As Integer = 0 To filesToDelete.Count - 1
                ' The reply is reset before each send, so the previous file's "+" cannot count as
                ' success for this one.
                response = ""
                Dim currentFile As String = filesToDelete(fileIndex)
                task.SetDetails(String.Format("Deleting {0}...", fileViewer.FormatFileName(currentFile)))
                command = "%sdel """ & currentFile & """"
                device.SendCommand(command)
                Dim retryCounter As Integer = 0
                Dim detailedResponse As String = ""
                ' Waits up to 20 polls of 100 ms, about 2 seconds. A timeout is recorded as that
                ' file's failure instead of throwing.
                Do While (True)
                    If response <> String.Empty Then Exit Do
                    retryCounter += 1
                    If retryCounter > 20 Then
                        detailedResponse = "Time out occurred while deleting file."
                        Exit Do
                    End If
                    System.Threading.Thread.Sleep(100)
                Loop
                If response = "-" Then
                    detailedResponse = "Deleting file command failed."
                End If
                If Not String.IsNullOrEmpty(detailedResponse) Then
                    ' deleting failed for current file
                    sbDeletingError.AppendLine(String.Format("- {0}: {1}", fileViewer.FormatFileName(currentFile), detailedResponse))
                Else
                    'deleting succeeded
                    deletedFiles.Add(currentFile)
                End If
                task.SetProgress(fileIndex + 1, filesToDelete.Count)
            Next
        Finally
            RemoveHandler device.DeviceCommand, cmdHandler
            AddHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = False
        End Try

        ' Stored in a field because the task result itself carries only the list of deleted files.
        deletingErrorText = sbDeletingError.ToString
        e.Result = deletedFiles
    End Sub

#End Region

#End Region ' SD Card

#Region "SD Card"
    ''' <summary>
    ''' The confirmation defaults to No; only an explicit Yes sends the erase command.
    ''' </summary>
    Private Sub fileViewer_EraseSDCardRequest(ByVal sender As Object, ByVal e As RequestEventArgs) Handles fileViewer.EraseSDCardRequest
        Dim msg As String = "WARNING: This will erase all log files from the SDCard." _
            & vbCrLf & "This operation cannot be undone. " _
            & vbCrLf & "Do you wish to continue?"
        Dim result As DialogResult = MessageBox.Show(Me, msg, "SD Card", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If result <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim task As New ProcessingDialog(True, False)
        AddHandler task.TaskPerforming, AddressOf sderaseTask_TaskPerforming
        result = task.PerformTask(Me, "%seraz 321654987", "Erasing SD Card...", "SD Card")

        If result = Windows.Forms.DialogResult.Abort Then
            MsgBox("An error occurred while trying to erase SD Card." & vbCrLf & task.WorkerError.Message)
            Exit Sub
        End If
        ' The viewer is cleared only after an erase that did not abort.
        fileViewer.Clear()

    End Sub

    ''' <summary>
    ''' Erasing is allowed about 10 seconds (100 polls of 100 ms) before timing out, longer than the
    ''' other SD card operations.
    ''' </summary>
    Private Sub sderaseTask_TaskPerforming(ByVal task As BackgroundTask, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim command As String = e.Argument
        Dim response As String = ""
        Dim cmdHandler As DeviceCommandHandler = Nothing

        task.SetDetails("Erasing SD Card may take several seconds, please wait.")

        ' Only the +/- reply is recorded; any other line received during the erase is ignored.
        cmdHandler = New DeviceCommandHandler(
           Sub(sender As Object, e2 As DeviceCommandEventArgs)
               If e2.Command = RoboRunDevice.PlusMinusResponse Then
                   response = e2.Arguments
               End If
           End Sub)

        Try
            RemoveHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = True
            System.Threading.Thread.Sleep(100)
            AddHandler device.DeviceCommand, cmdHandler

            device.SendCommand(command)

            Dim counter As Integer = 0
            Do
                If response <> String.Empty Then Exit Do
                counter += 1
                If counter > 100 Then
                    Throw New Exception("Time out occurred while trying to erase SD Card.")
                End If
                Threading.Thread.Sleep(100)
            Loop
            ' A "-" reply means the device refused the erase; no task result is set either way.
            If response = "-" Then
                Throw New Exception("Erasing SD Card command faild.")
            End If
        Finally
            RemoveHandler device.DeviceCommand, cmdHandler
            AddHandler device.DeviceCommand, AddressOf device_DeviceCommand
            Me.device.SuspendDiscovery = False
        End Try

    End Sub
#End Region

End Class
