' Drives repeated firmware uploads to a controller over a serial port from a Windows form, with
' the work done on a BackgroundWorker. btnProgram_Click validates the input and starts
' worker_DoWork. On the first trial the worker checks or unpacks the firmware file and finds the
' port. Every trial then runs the reset, start-up, programming-mode, YMODEM upload, completion and
' firmware-ID steps in order, and any step that fails or is cancelled ends the run. Each step
' returns a FunctionState and reports through ReportLog, ReportProgress and ReportStep.
' worker_ProgressChanged applies those reports to the log, progress bar and step checkboxes on the
' UI thread.
Imports System.IO.Ports
Imports System.Threading
Imports System.ComponentModel
Imports System.IO
Imports Ionic.Zip
Imports PrilaTro.DeviceHelpers

''' <summary>
''' The worker thread sets and reads the form fields firmwareFile, firmwareFileF3, filesList and
''' devicePort, and UI handlers only read them before the worker starts or after it completes.
''' </summary>
Public Class FirmwareUpdateTest
    Private Const NAK As Integer = 21
    Private Const XMODEM As Short = 0
    ''' <summary>
    ''' YMODEM and ONE_K are passed to xyStartTx as its third and fourth arguments.
    ''' </summary>
    Private Const YMODEM As Short = 1
    Private Const ONE_K As Short = 1
    Private _roborunForm As Roborun = Nothing
    Private _isRunning As Boolean = False
    Public Property RoborunForm() As Roborun
        Get
            Return _roborunForm
        End Get
        Set(ByVal value As Roborun)
            _roborunForm = value
        End Set
    End Property
    ''' <summary>
    ''' IsRunning is set on the worker thread and read by btnCancel_Click on the UI thread, so both
    ''' accessors take this lock.
    ''' </summary>
    Private _isRunningLock As New Object()
    Public Property IsRunning() As Boolean
        Get
            SyncLock _isRunningLock
                Return _isRunning
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _isRunningLock
                _isRunning = value
            End SyncLock
        End Set
    End Property

#Region "Initializations"

    ''' <summary>
    ''' Indexed by step number 0 to 8 as sent in ProgressReport.ProgressStep, so the array order
    ''' must match the step numbers used by the worker functions.
    ''' </summary>
    Private chkSteps() As CheckBox
    ''' <summary>
    ''' Device replies are upper-cased before they are compared, so these match strings must stay in
    ''' upper case to be found.
    ''' </summary>
    Const startingString As String = "STARTING"
    Const requestProgrammingString As String = "w"
    Const enterProgrammingString As String = "IAP"
    Const enterProgrammingF3String As String = "F3IAP"
    Const waitingFirmwareString As String = "C"
    Const programmingCompletedString As String = "PROGRAMMING COMPLETED"
    Const programmingCompletedString2 As String = "DONE"
    Const newFirmwareString As String = "FID="
    ''' <summary>
    ''' Starts as the path the user chose; CheckFile replaces it with an extracted temp file for a
    ''' zbin, EnterProgrammingMode may switch it to the F3 file, and swap mode overwrites it on
    ''' every trial.
    ''' </summary>
    Dim firmwareFile As String = ""
    ''' <summary>
    ''' Stays empty unless a zbin holds an entry whose name starts with "F3_"; EnterProgrammingMode
    ''' switches files only when it is non-empty.
    ''' </summary>
    Dim firmwareFileF3 As String = ""
    ''' <summary>
    ''' Files that swap mode cycles through, one per trial, in the order CheckFile added them.
    ''' </summary>
    Dim filesList As New List(Of String)
    ''' <summary>
    ''' Snapshot of port names taken when programming starts; SearchForDevice walks this list, not
    ''' the live system list.
    ''' </summary>
    Dim portsList As New List(Of String)
    ' The one the device is found on.
    Dim devicePort As SerialPort = Nothing
    Dim devicePortName As String = ""
    ''' <summary>
    ''' True in manual mode, where CheckPort only opens the port and skips the discovery exchange.
    ''' </summary>
    Dim isFixedPort As Boolean = False

#End Region

#Region "Initial Load and UI events"

    'Load the used ports and initiate the controls.
    Private Sub FirmwareUpdateTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProgress.Text = ""
        ' Checkbox order here fixes which checkbox each step index ticks.
        chkSteps = New CheckBox() {chk0, chk1, chk2, _
                                   chk3, chk4, chk5, _
                                   chk6, chk7, chk8}
        ddlPort.Items.Clear()
        For Each port As String In DeviceHelper.SerialPortNames
            ddlPort.Items.Add(port)
        Next
        If ddlPort.Items.Count > 0 Then
            ddlPort.SelectedIndex = 0
        End If
    End Sub

    Private Sub radAutomatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAutomatic.CheckedChanged
        ddlPort.Enabled = (Me.radManual.Checked)
    End Sub

    Private Sub radManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radManual.CheckedChanged
        ddlPort.Enabled = radManual.Checked
        If radManual.Checked Then ddlPort.Focus()
    End Sub

    'Browse for the zbin or obj file to be uploaded to the controller.
    Private Function SelectFile() As Boolean
        ' Returns False when the dialog is cancelled or a zbin fails the zip check, so
        ' btnProgram_Click can stop; the text box is cleared only after OK.
        If (dlgSelectFirmware.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            'Open dialog and assign file.
            txtFilePath.Text = ""
            Dim fileName As String = dlgSelectFirmware.FileName
            ' Only zbin files are checked as zip archives; any other extension is accepted as it
            ' is.
            If (System.IO.Path.GetExtension(fileName).Equals(".zbin", StringComparison.InvariantCultureIgnoreCase)) Then
                If Not ZipFile.IsZipFile(fileName, True) Then
                    MsgBox("The selected file is not a valid zbin file.")
                    Return False
                End If
            End If
            txtFilePath.Text = fileName
            txtFilePath.Refresh()
            Return True
        End If
        Return False
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        SelectFile()
        txtFilePath.Focus()
        txtFilePath.SelectAll()
    End Sub

    'Disable or enable all controls except for the the background worker progress.
    Private Sub EnableControls(ByVal enabled As Boolean)
        Me.grpController.Enabled = enabled
        Me.grpFirmware.Enabled = enabled
        Me.btnProgram.Enabled = enabled
        If enabled Then
            Me.btnCancel.Text = "Close"
        Else
            Me.btnCancel.Text = "Cancel"
        End If
        'Disable the closing by the X button
        Me.ControlBox = enabled
    End Sub

    'Reset all the programming results.
    Private Sub ResetCheckList(ByVal clearLog As Boolean)
        With Me
            For Each chkStep As CheckBox In chkSteps
                chkStep.Enabled = False
                If clearLog Then chkStep.Checked = False
            Next
            lblPackets.Enabled = False
            lblFirmwareID.Enabled = False
            If clearLog Then .txtLog.Text = ""
        End With
    End Sub

    'Start the programming process.
    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        'Validate the tirals.
        'Validate the COM port.
        ResetCheckList(True)
        ' Manual mode needs a selected port, while automatic mode probes every port later.
        If (Me.radManual.Checked AndAlso Me.ddlPort.SelectedIndex = -1) Then
            Me.ddlPort.Focus()
            MsgBox("Select the port with the controller attached.")
            Exit Sub
        End If
        'Validate the trials number.
        If String.IsNullOrWhiteSpace(txtTrials.Text) Then
            txtTrials.Focus()
            txtTrials.SelectAll()
            MsgBox("Please, provide number of tirals.")
            Exit Sub
        End If
        Dim trials As Integer = 1
        ' Trials must parse as an integer of at least 1; the loop in worker_DoWork runs exactly
        ' this many times.
        If Not Integer.TryParse(txtTrials.Text.Trim, trials) OrElse trials <= 0 Then
            txtTrials.Focus()
            txtTrials.SelectAll()
            MsgBox("Please, provide valid number of tirals.")
            Exit Sub
        End If

        'Validate waiting time.
        If String.IsNullOrWhiteSpace(txtWaitingTime.Text) Then
            txtWaitingTime.Focus()
            txtWaitingTime.SelectAll()
            MsgBox("Please, provide waiting time.")
            Exit Sub
        End If
        Dim waitingTime As Integer = 1
        ' Zero is allowed and means no pause between trials.
        If Not Integer.TryParse(txtWaitingTime.Text.Trim, waitingTime) OrElse waitingTime < 0 Then
            txtWaitingTime.Focus()
            txtWaitingTime.SelectAll()
            MsgBox("Please, provide valid waiting time in seconds.")
            Exit Sub
        End If

        'Validate the firmware file.
        If String.IsNullOrEmpty(txtFilePath.Text.Trim) Then
            ' An empty path opens the file dialog; cancelling it aborts the start.
            If Not SelectFile() Then
                Exit Sub
            End If
        End If

        If (MsgBox("You are about to load new firmware in the controller. This will cause existing code and configuration to be erased. Do you wish to continue?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes) Then
            Exit Sub
        End If
        ' Port mode and file are captured into fields here because the worker thread must not read
        ' the controls.
        isFixedPort = radManual.Checked
        firmwareFile = Me.txtFilePath.Text
        portsList.Clear()
        If Me.radManual.Checked Then
            ' Manual mode probes only the chosen port; automatic mode copies every port the helper
            ' lists.
            portsList.Add(Me.ddlPort.SelectedItem.ToString)
        Else
            For Each port As String In DeviceHelper.SerialPortNames
                portsList.Add(port)
            Next
        End If
        txtLog.Clear()
        Me.progProgress.Value = 0
        EnableControls(False)
        For Each chkStep As CheckBox In chkSteps
            chkStep.Checked = False
            chkStep.Enabled = False
        Next
        lblPackets.Text = ""
        lblFirmwareID.Text = ""
        lblProgress.Text = ""
        ' The tuple carries trials, waiting seconds and the swap flag, and worker_DoWork unpacks
        ' it in the same order.
        worker.RunWorkerAsync(Tuple.Create(trials, waitingTime, chkSwapFirmwareFiles.Checked))
    End Sub

    'Close the form as soon as 
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' While running, the button cancels instead of closing; cancellation takes effect only
        ' where the worker next checks CancellationPending, so pauses such as the 2-second search
        ' delay or the trial waiting time can hold it up.
        If Me.IsRunning Then
            'Disable cancel button to prevent duplicate calls
            btnCancel.Enabled = False
            'Try to cancel process
            worker.CancelAsync()
            'Wait for process to cancel.
            While worker.IsBusy
                ' Pumping messages here is required: the worker's completion is posted back to
                ' this UI thread, so a plain wait would never see IsBusy turn false.
                Application.DoEvents()
            End While
            btnCancel.Enabled = True
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

#End Region

#Region "Backround worker progress update and finish"

    Private Sub UpdateToLog(text As String)
        txtLog.AppendText(text)
        ' Moving the caret to the end before scrolling keeps the newest log text in view.
        txtLog.[Select](txtLog.TextLength, 0)
        txtLog.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' These helpers run on the worker thread, and ReportProgress marshals their data to
    ''' worker_ProgressChanged. A percent outside 0 to 100, such as -1, leaves the progress bar
    ''' unchanged.
    ''' </summary>
    Private Sub ReportLog(ByVal percent As Integer, ByVal message As String)
        worker.ReportProgress(percent, message)
    End Sub
    ''' <summary>
    ''' The Integer -1 user state is neither a string nor a ProgressReport, so only the bar is
    ''' updated.
    ''' </summary>
    Private Sub ReportProgress(ByVal percent As Integer)
        worker.ReportProgress(percent, -1)
    End Sub
    ''' <summary>
    ''' Worker steps call this twice: first with onlyEnableCheck True to enable the step's checkbox,
    ''' then with False to tick it when the step succeeds.
    ''' </summary>
    Private Sub ReportStep(ByVal stepIndex As Integer, ByVal message As String, Optional ByVal onlyEnableCheck As Boolean = False)
        Dim report As New ProgressReport(stepIndex, message, onlyEnableCheck)
        worker.ReportProgress(-1, report)
    End Sub
#End Region

#Region "Background worker Steps"

    'Class to detrmine the what should be reported to the backround worker progress.
    Private Class ProgressReport
        ''' <summary>
        ''' Values 0 to 8 index chkSteps; -6 is the packet-count update for lblPackets.
        ''' </summary>
        Property ProgressStep() As Integer
        Property Message() As String
        Property OnlyEnableCheck() As Boolean = False
        Public Sub New(progressStep As Integer, message As String, onlyEnableCheck As Boolean)
            Me.ProgressStep = progressStep
            Me.Message = message
            Me.OnlyEnableCheck = onlyEnableCheck
        End Sub
    End Class


    'Background worker steps.
    Private Enum FunctionState
        Failed = 0
        Succeeded = 1
        Canceled = 2
    End Enum

#Region "Initil checking of Firmware and COM port"

    ' Check for properties and existence of firmware file.
    Private Function CheckFile(swapFiles As Boolean) As FunctionState
        ' Clearing both outputs first matters because CheckFile sets them only for zbin entries.
        firmwareFileF3 = ""
        filesList = New List(Of String)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Checking file: " + firmwareFile + vbCrLf)
        If System.IO.File.Exists(firmwareFile) Then
            If (System.IO.Path.GetExtension(firmwareFile).Equals(".zbin", StringComparison.InvariantCultureIgnoreCase)) Then
                ' Extract the files to get the obj files in the bin files.
                Dim unzipZipTo As System.String = System.IO.Path.GetTempPath()
                Using zip As ZipFile = ZipFile.Read(firmwareFile)
                    ' Only .bin and .obj entries count; anything else in the archive is ignored.
                    Dim zipEntries As ICollection(Of ZipEntry) = zip.SelectEntries("name = *.bin OR name = *.obj")
                    Dim f3Products As Integer = 0
                    Dim otherProducts As Integer = 0
                    For Each entry As ZipEntry In zipEntries
                        If worker.CancellationPending Then
                            Return FunctionState.Canceled
                        End If
                        ' The "F3_" name prefix is the only thing that separates the F3 firmware
                        ' from the other file.
                        If entry.FileName.StartsWith("F3_", StringComparison.InvariantCultureIgnoreCase) Then
                            f3Products += 1
                        Else
                            otherProducts += 1
                        End If
                    Next
                    ' Without swap mode the archive must hold exactly one F3 entry and one other
                    ' entry. In swap mode any mix is accepted and all of them are cycled.
                    If Not swapFiles AndAlso (f3Products <> 1 OrElse otherProducts <> 1) Then
                        ReportLog(0, "Frimware zbin file should contain one F3 firmware file and one older firmware file." & vbCrLf)
                        Return FunctionState.Failed
                    End If
                    Dim progress As Integer = 0
                    ' The archive is walked a second time only after the count check, so nothing
                    ' is extracted from an archive that fails it.
                    For Each entry As ZipEntry In zipEntries
                        If worker.CancellationPending Then
                            Return FunctionState.Canceled
                        End If
                        Dim tempFile As String = System.IO.Path.Combine(unzipZipTo, entry.FileName)
                        ReportLog(progress, "Extracting: " + entry.FileName + "...")
                        Try
                            entry.Extract(unzipZipTo, ExtractExistingFileAction.OverwriteSilently)
                            ' Each entry adds 50, so the expected pair reaches 100; with more
                            ' entries the value passes 100 and the bar ignores it.
                            progress += 50
                            ReportLog(progress, "Done." + vbCrLf)
                        Catch ex As Exception
                            ReportLog(progress, "Failed." + vbCrLf)
                            Return FunctionState.Failed
                        End Try
                        ' When several entries share a kind, the last one extracted wins.
                        If entry.FileName.StartsWith("F3_", StringComparison.InvariantCultureIgnoreCase) Then
                            firmwareFileF3 = tempFile
                        Else
                            firmwareFile = tempFile
                        End If
                        filesList.Add(tempFile)
                    Next
                End Using
            Else
                ' A plain file is used directly and is the only item in filesList.
                filesList.Add(firmwareFile)
                ReportLog(100, "Passed." + vbCrLf)
            End If
        Else
            ReportLog(0, "File not found." + vbCrLf)
            Return FunctionState.Failed
        End If
        Return FunctionState.Succeeded
    End Function

    'Try to open the COM port and if justOpen is set to False, see if the ID command returns expected value.
    Private Function CheckPort(portName As String, justOpen As Boolean) As FunctionState
        ' Both the write timeout and the pause before reading the discovery reply use this 50 ms
        ' value.
        Dim timeoutInMilliseconds As Integer = 50
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        Dim port As SerialPort
        Try
            'Try to open port.
            port = New SerialPort(portName)
            port.BaudRate = DeviceHelper.BaudRate
            port.DataBits = DeviceHelper.DataBits
            port.Parity = DeviceHelper.Parity
            port.StopBits = DeviceHelper.StopBits
            port.Handshake = DeviceHelper.Handshake
            port.Open()
        Catch ex As Exception
            Return FunctionState.Failed
        End Try
        If worker.CancellationPending Then
            Try
                port.Close()
            Catch
            End Try
            Return FunctionState.Canceled
        End If

        ' In automatic mode a port counts only if the discovery reply contains the expected text,
        ' so ports with other devices are rejected and closed.
        If Not justOpen Then
            'Send Id command and see if the response contained the expected value.
            Try
                port.DiscardInBuffer()
                port.DiscardOutBuffer()
                port.WriteTimeout = timeoutInMilliseconds
                port.Write(DeviceHelper.DiscoveryToSend)
                ' ReadExisting does not wait, so this sleep is the only time the device gets to
                ' answer.
                Thread.Sleep(timeoutInMilliseconds)
                Dim response As String = port.ReadExisting()
                ' A substring match is enough; the reply may carry extra characters.
                If response.IndexOf(DeviceHelper.DiscoveryToRecieve) < 0 Then
                    'Not the expected response.
                    Try
                        port.Close()
                    Catch
                    End Try
                    Return FunctionState.Failed
                End If
            Catch
                'Failed to write to port.
                Try
                    port.Close()
                Catch
                End Try
                Return FunctionState.Failed
            End Try
        End If
        'Port found. Keep it.
        Me.devicePort = port
        ' The name is kept apart from the port object because UploadingFirmwareFile closes the
        ' port and CompleteProgramming reopens it by this name.
        devicePortName = port.PortName
        Return FunctionState.Succeeded
    End Function


    Private Function SearchForDevice() As FunctionState
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        Dim i As Integer = 0
        Dim percent As Integer = 0
        ReportLog(percent, vbCrLf + "Searching for device..." + vbCrLf)
        ' Makes up to 10 passes over the port list with 2 seconds between passes. Not finding the
        ' device throws, and the exception reaches worker_RunWorkerCompleted as e.Error.
        For j As Integer = 1 To 10
            For Each port As String In portsList
                If worker.CancellationPending Then
                    Return FunctionState.Canceled
                End If
                ReportLog(percent, "Checking " + port + "...")
                ' isFixedPort is passed as justOpen, so a manually chosen port is accepted as soon
                ' as it opens.
                Select Case CheckPort(port, isFixedPort)
                    Case FunctionState.Succeeded
                        ReportLog(percent, "device found." & vbCrLf + vbCrLf)
                        ReportLog(100, "Controller found on " + port + "." & vbCrLf)
                        Return FunctionState.Succeeded
                    Case FunctionState.Canceled
                        Return FunctionState.Canceled
                    Case Else
                        i += 1
                        ' The count i keeps growing across passes, so with 2 ports the second pass
                        ' gives 150 and 200, which the progress handler ignores.
                        percent = CInt(i / portsList.Count * 100)
                        ReportLog(percent, "device not found." & vbCrLf)
                End Select
            Next
            System.Threading.Thread.Sleep(2000)
        Next
        ' Throwing instead of returning Failed makes the completion handler show "Error occured"
        ' with this message.
        Throw New Exception("Controller was not found.")
    End Function

#End Region

#Region "Actual Upload of Firmware file"

    Private Function ResetController() As FunctionState
        ' Each upload step first enables its checkbox and ticks it only at its successful end.
        ReportStep(1, "", True)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Resetting the controller...")
        Try
            devicePort.WriteTimeout = 50
            ' The command is written with a bare carriage return and no reply is read here;
            ' DeviceStart waits for the restart text.
            devicePort.Write("%reset 321654987" & Microsoft.VisualBasic.vbCr)
        Catch ex As Exception
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
        ReportLog(100, "done." + vbCrLf)
        ReportStep(1, "", False)
        Return FunctionState.Succeeded
    End Function

    Private Function DeviceStart() As FunctionState
        ReportStep(2, "", True)
        ' Polls up to 300 times about 100 ms apart, which waits a bit over 30 seconds for the
        ' restart text.
        Const steps As Integer = 300
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Waiting for device restart...")
        System.Threading.Thread.Sleep(50)
        Try
            'Response starts with "STARTING". Expected match is "STARTING"
            devicePort.ReadTimeout = 50
            Dim mess As String = ""
            ' Reads accumulate in mess, so a marker split across two reads is still found.
            For i As Integer = 1 To steps
                If worker.CancellationPending Then
                    Return FunctionState.Canceled
                End If
                mess &= devicePort.ReadExisting()
                ReportLog(CInt(i / steps * 100), "")
                If mess.ToUpper.Contains(startingString) Then
                    ReportLog(100, "done." + vbCrLf)
                    ReportStep(2, "", False)
                    Return FunctionState.Succeeded
                End If
                Thread.Sleep(100)
            Next
        Catch ex As Exception
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
        ReportLog(0, "error." + vbCrLf + "Device starting string not detected." + vbCrLf)
        Return FunctionState.Failed
    End Function

    Private Function RequestProgrammingMode() As FunctionState
        ReportStep(3, "", True)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Requesting programming mode...")
        Try
            devicePort.WriteTimeout = 50
            ' Sends the request character 20 times, 20 ms apart, about 0.4 seconds in all, and
            ' reads nothing here; EnterProgrammingMode reads what the device sent back.
            Dim steps As Integer = 20
            For i As Integer = 1 To steps
                If worker.CancellationPending Then
                    Return FunctionState.Canceled
                End If
                devicePort.Write(requestProgrammingString)
                Thread.Sleep(20)
                ReportLog(CInt(i / steps * 100), "")
            Next
        Catch ex As Exception
            ReportLog(-1, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
        ReportLog(100, "done." + vbCrLf)
        ReportStep(3, "", False)
        Return FunctionState.Succeeded
    End Function

    Private Function EnterProgrammingMode() As FunctionState
        ReportStep(4, "", True)
        ' A local constant matching the same "C" text as waitingFirmwareString is used for the
        ' waiting-for-file check.
        Const firmwareChar As String = "C"
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Waiting enter programming mode...")
        Threading.Thread.Sleep(50)
        Try
            devicePort.ReadTimeout = 50
            Dim mess As String = devicePort.ReadExisting()
            ' Only one read is made after a 50 ms pause; "F3IAP" also contains "IAP", so both
            ' kinds of device pass this check.
            If Not mess.ToUpper.Contains(enterProgrammingString) Then
                ReportLog(0, "error." + vbCrLf + "Device programming mode not detected." + vbCrLf)
                Return FunctionState.Failed
            End If
            ' An F3 reply selects the extracted F3 file if there is one, but in swap mode
            ' worker_DoWork overwrites firmwareFile again after this function returns.
            If mess.ToUpper.Contains(enterProgrammingF3String) AndAlso firmwareFileF3 <> "" Then
                firmwareFile = firmwareFileF3
            End If
            ReportLog(100, "done." + vbCrLf)
            ReportStep(4, "", False)

            ReportStep(5, "", True)
            If worker.CancellationPending Then
                Return FunctionState.Canceled
            End If
            ReportLog(0, "Using " + System.IO.Path.GetFileName(firmwareFile) + vbCrLf)
            ReportLog(0, "Checking device...")
            ' The "C" may already be in the first reply; otherwise one more read is made after a
            ' one-second pause, and this time it replaces mess instead of adding to it.
            If Not mess.ToUpper.Contains(firmwareChar) Then
                ' Sometimes the C is missed. Wait a second and try again.
                Thread.Sleep(1000)
                devicePort.ReadTimeout = 50
                mess = devicePort.ReadExisting()
                If Not mess.ToUpper.Contains(firmwareChar) Then
                    ReportLog(0, "error." + vbCrLf + "Device not waiting for firmware file." + vbCrLf)
                    Return FunctionState.Failed
                End If
            End If
            ReportLog(100, "waiting for firmware file." + vbCrLf)
            ReportStep(5, "", False)
        Catch ex As Exception
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
        Return FunctionState.Succeeded
    End Function

    Private Function GetBaudNum() As Integer
        ' Converts the open port's baud rate to the code that SioBaud takes, for the seven listed
        ' rates.
        Select Case devicePort.BaudRate
            Case 2400 : Return WSC_Baud2400
            Case 4800 : Return WSC_Baud4800
            Case 9600 : Return WSC_Baud9600
            Case 19200 : Return WSC_Baud19200
            Case 38400 : Return WSC_Baud38400
            Case 57600 : Return WSC_Baud57600
            Case 115200 : Return WSC_Baud115200
            ' Any other rate is passed through as the raw number.
            Case Else : Return devicePort.BaudRate
        End Select
    End Function

    'Get the error code and return its description.
    Function GetErrorText(ByVal ErrorCode As Integer) As String
        ' Buffer of 120 spaces that SioWinError fills with the system error text for the
        ' WSC_WIN32ERR case.
        Dim mMsg As New String(" "c, 120)
        Select Case ErrorCode
            Case IE_BADID : Return "Invalid COM port name"
            Case IE_OPEN : Return "COM port already open"
            Case IE_NOPEN : Return "Cannot open COM port"
            Case IE_MEMORY : Return "Unable to allocate memory"
            Case IE_DEFAULT : Return "Error in default parameters"
            Case IE_HARDWARE : Return "Hardware not present"
            Case IE_BYTESIZE : Return "Unsupported byte size"
            Case IE_BAUDRATE : Return "Unsupported baud rate"
            Case WSC_NO_DATA : Return "No data"
            Case WSC_RANGE : Return "Parameter out of range"
            Case WSC_ABORTED : Return "Evaluation version corrupted"
            Case WSC_EXPIRED : Return "Evaluation version expired or SioKeyCode not called"
            Case WSC_BUFFERS : Return "Cannot allocate memory for buffers"
            Case WSC_THREAD : Return "Cannot start thread"
            Case WSC_KEYCODE : Return "Bad key code"
            Case WSC_WIN32ERR : SioWinError(mMsg, 120) : Return mMsg
            ' Timeout and codes -9 to -6 have no text of their own and fall through to the generic
            ' message below.
            Case WSC_TIMEOUT, -9, -8, -7, -6
        End Select
        ' For example, code -7 gives "Error code -7".
        Return "Error code " + Str(ErrorCode)
    End Function

    Private Function UploadingFirmwareFile() As FunctionState
        ReportStep(6, "", True)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Uploading firmware file...")
        Dim i As Integer = 0
        Dim port As String = devicePort.PortName
        ' Works out a zero-based port number from the name after its first three characters, so
        ' "COM4" gives Val("4") - 1 = 3. Names that don't follow this pattern give a wrong number.
        Dim portnum As Integer = CInt(Val(port.Substring(3)) - 1)
        Try
            Dim myFile As System.IO.FileInfo = New System.IO.FileInfo(firmwareFile)
            Dim bCode As Integer = GetBaudNum()
            Dim dir As System.String = myFile.DirectoryName
            ' The directory is given a trailing backslash so xySetString gets a folder path that
            ' can have the file name appended.
            If Not (dir.EndsWith("\")) Then
                dir += "\"
            End If
            ' The directory and file name are both passed with a trailing null character.
            dir += Chr(0)
            Dim fil As System.String = (myFile.Name + Chr(0))
            ' The .NET port is closed first because a COM port can be open by only one handle, and
            ' SioReset needs to open it.
            devicePort.Close()
            Thread.Sleep(50)
            ' Every Sio and xy call below comes after SioKeyCode and SioReset succeed; failure of
            ' either ends the step before any transfer starts.
            If (SioKeyCode(0) < 0) Then
                ReportLog(-1, "error." + vbCrLf + "Bad key code" + vbCrLf)
                Return FunctionState.Failed
            End If
            ' Opens the port with 2048-byte receive and transmit buffers; a negative result is an
            ' error code that GetErrorText describes.
            i = SioReset(portnum, 2048, 2048)
            If (i < 0) Then
                ReportLog(-1, "error." + vbCrLf + GetErrorText(i) + vbCrLf)
                Return FunctionState.Failed
            End If
            ReportLog(-1, vbCrLf)
            Dim j As Integer
            Dim hex0 As System.String
            Dim hex1 As System.String
            Dim hex2 As System.String
            ' The version is read one nibble at a time from the low end: for j = &H123, hex0 is
            ' "3", hex1 is "2", hex2 is "1", and it prints as 1.2.3.
            j = SioInfo(WSC_GET_VERSION) ' xsdkinfo_winversion
            hex0 = Hex((15 And j))
            j = j \ 16
            hex1 = Hex((15 And j))
            j = j \ 16
            hex2 = Hex((15 And j))
            If (SioInfo(51) <> 0) Then ' xsdkinfo_win32
                ReportLog(-1, "Win32 WSC Version " + hex2 + "." + hex1 + "." + hex0 + "." + vbCrLf)
            Else
                ReportLog(-1, "Win16 WSC Version " + hex2 + "." + hex1 + "." + hex0 + "." + vbCrLf)
            End If
            ' The return codes of SioBaud, SioParms, xyAcquire and xySetString are stored but not
            ' checked.
            i = SioBaud(portnum, bCode)
            ReportLog(-1, port + " reset." + vbCrLf)
            i = SioParms(portnum, WSC_NoParity, WSC_OneStopBit, WSC_WordLength8)
            'this has to be done before acquireport is called.  in this
            'case it has already been done earlier in the application.
            i = xyAcquire(portnum, portnum)
            ' choose an alternative download directory, if desired
            i = xySetString(portnum, XY_SET_FILES_DIR, dir)
            ' Same nibble decoding as above, this time for the xy version value.
            j = xyGetParameter(portnum, XY_GET_VERSION) 'xyinfo_winversion)          '# Read Version
            hex0 = Hex((15 And j))
            j = j \ 16
            hex1 = Hex((15 And j))
            j = j \ 16
            hex2 = Hex((15 And j))
            ReportLog(-1, "XYM Version " + hex2 + "." + hex1 + "." + hex0 + "." + vbCrLf)
            ReportLog(-1, "Starting YMODEM Send..." + vbCrLf)

            ReportLog(-1, ("Opening file " + (firmwareFile + vbCrLf)))
            ReportLog(-1, "File size: " + myFile.Length.ToString("###,###,###,###") + " bytes." + vbCrLf)
            ' Expected packet count for 1024-byte blocks: a 150,000-byte file gives
            ' Ceiling(146.48) = 147, which is the divisor for the upload percentage.
            Dim size As Integer = CInt(Int(Math.Ceiling(myFile.Length / 1024)))
            ' Starts a YMODEM send of the file name; the file is taken from the directory set
            ' through xySetString.
            i = xyStartTx(portnum, fil, YMODEM, ONE_K)
            Dim result As System.Int32
            Dim status As System.Int32 = -1
            Dim lastStatus As System.Int32 = -1
            Dim stat As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(82)
            ' Each pass runs the driver 10 times, drains its status messages into the log, then
            ' updates the packet count, until the driver returns 0.
            While (True)
                If worker.CancellationPending Then
                    Try
                        i = xyRelease()
                        'We need to call sioDone() to free up one of the 100 available port
                        'information blocks.
                        i = SioDone(portnum)
                    Catch
                        'If it didn't terminate properly cause an exception to be thrown.
                        'Just ignore it and return.
                    End Try
                    Return FunctionState.Canceled
                End If
                ' Only the result of the tenth call is kept in i and tested below.
                For j = 1 To 10
                    i = xyDriver(portnum)
                Next
                stat.Value = Space(81)
                ' Messages are read into a fixed 82-character buffer, at most 80 characters each,
                ' until none are left.
                While (xyGetMessage(portnum, stat.Value, 80) > 0)
                    ReportLog(-1, (stat.Value + vbCrLf))
                End While
                ' A driver result of 0 ends the loop and the transfer is treated as successful.
                If (i = 0) Then
                    Exit While
                End If
                result = xyGetParameter(portnum, XY_GET_PACKET) 'pktCount...
                ' The reported count only ever goes up, so a lower reading never moves the bar or
                ' label backward.
                If (result > status) Then
                    status = result
                End If
                If (status <> lastStatus) Then
                    ' Step -6 does not touch a checkbox; it only sets the packet label to this
                    ' count.
                    ReportStep(-6, status.ToString()) 'Update packets transfered.
                    lastStatus = status
                    ' For example, 74 of 147 packets gives CInt(50.3) = 50 percent.
                    ReportProgress(CInt(status / size * 100)) 'Update packets percent.
                End If
                Thread.Sleep(10)
            End While
            'unacquire port correctly when we are done
            ReportLog(100, String.Format(vbCrLf + "{0} packets transfered.", status) + vbCrLf)
            ReportStep(6, "", False)
            i = xyRelease()
            i = SioDone(portnum)
            Return FunctionState.Succeeded
        Catch ex As Exception
            Try
                'We need to call sioDone() to free up one of the 100 available port
                'information blocks.
                i = xyRelease()
                i = SioDone(portnum)
            Catch
                'If it didn't terminate properly cause an exception to be thrown.
                'Just ignore it and return.
            End Try
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
    End Function

    Private Function CompleteProgramming() As FunctionState
        ReportStep(7, "", True)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ' devicePort was closed by UploadingFirmwareFile, so it is recreated from devicePortName
        ' with the same DeviceHelper settings used by CheckPort.
        ReportLog(0, "Checking device...")
        Try
            'reopen the device port.
            devicePort = New SerialPort(devicePortName)
            devicePort.BaudRate = DeviceHelper.BaudRate
            devicePort.DataBits = DeviceHelper.DataBits
            devicePort.Parity = DeviceHelper.Parity
            devicePort.StopBits = DeviceHelper.StopBits
            devicePort.Handshake = DeviceHelper.Handshake
            devicePort.Open()
            'Response looks like: "PROGRAMMING COMPLETED". Expected match is "PROGRAMMING COMPLETED" or "DONE"
            devicePort.ReadTimeout = 50
            Dim mess As String = ""
            ' Polls up to 20 times about 100 ms apart, roughly 2 seconds, for either completion
            ' text.
            Const steps As Integer = 20
            For i As Integer = 1 To steps
                If worker.CancellationPending Then
                    Return FunctionState.Canceled
                End If
                mess &= devicePort.ReadExisting()
                ReportLog(CInt(i / steps * 100), "")
                ' Reads accumulate, and either "PROGRAMMING COMPLETED" or "DONE" ends the step
                ' with success.
                If mess.ToUpper.Contains(programmingCompletedString) Or _
                   mess.ToUpper.Contains(programmingCompletedString2) Then
                    ReportLog(100, "programming completed." + vbCrLf)
                    ReportStep(7, "", False)
                    Return FunctionState.Succeeded
                End If
                Thread.Sleep(100)
            Next
        Catch ex As Exception
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
        ReportLog(0, "error." + vbCrLf + "Programming completed message not detected." + vbCrLf)
        Return FunctionState.Failed
    End Function

    Private Function NewFirmware() As FunctionState
        ReportStep(8, "", True)
        If worker.CancellationPending Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Checking firmware...")
        Try
            'Response contains the firmware id after "FID=". Expected match is "FID="
            devicePort.ReadTimeout = 50
            Dim mess As String = ""
            Const steps As Integer = 20
            For i As Integer = 1 To steps
                If worker.CancellationPending Then
                    Return FunctionState.Canceled
                End If
                mess &= devicePort.ReadExisting()
                ReportLog(CInt(i / steps * 100), "")
                If mess.ToUpper.Contains(newFirmwareString) Then
                    ' Takes everything after the four-character "FID=": for "x FID=1.7" the index
                    ' is 2, and 2 + 4 gives "1.7". The index is taken from the upper-cased copy
                    ' and applied to the original text.
                    Dim firmwareMessage As String = _
                        mess.Substring(mess.ToUpper.IndexOf(newFirmwareString) + 4)
                    ReportLog(100, "new firmware detected." + vbCrLf + firmwareMessage + vbCrLf)
                    ReportStep(8, firmwareMessage, False)
                    Return FunctionState.Succeeded
                End If
                Thread.Sleep(100)
            Next
            ' When no "FID=" text arrives within about 2 seconds, the step still returns
            ' Succeeded; its checkbox stays unticked.
            Return FunctionState.Succeeded
        Catch ex As Exception
            ReportLog(0, "error." + vbCrLf + ex.Message + vbCrLf)
            Return FunctionState.Failed
        End Try
    End Function

#End Region

    'Check the result of the functions call and if not succeeded, return or exit depending on the case.
    Private Function CheckFunctionReturn(state As FunctionState, e As System.ComponentModel.DoWorkEventArgs) As Object
        ' A Failed step stops the run without setting e.Cancel, so the completion handler shows
        ' the normal completed message and the log holds the error.
        Select Case state
            Case FunctionState.Succeeded 'Continue processing.
                Return True
            Case FunctionState.Failed 'Return from the function.
                Return False
            Case FunctionState.Canceled 'Cancel the process.
                ' Setting e.Cancel makes RunWorkerCompleted see e.Cancelled and show the cancelled
                ' message.
                e.Cancel = True
                Return False
            Case Else
                Return True
        End Select
    End Function

    Private Sub worker_DoWork(ByVal sender As Object, _
       ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker.DoWork
        ' IsRunning is cleared only in worker_RunWorkerCompleted, so the cancel button keeps its
        ' cancel meaning until the UI has processed completion.
        Me.IsRunning = True
        Dim parameters As Tuple(Of Integer, Integer, Boolean) = e.Argument
        Dim trials As Integer = parameters.Item1
        Dim waitingTime As Integer = parameters.Item2
        Dim swapFiles As Boolean = parameters.Item3
        ' Only trial 1 checks the file and searches for the device; later trials reuse the found
        ' port, which CompleteProgramming reopened.
        For trial As Integer = 1 To trials
            If trial <> 1 Then
                ReportLog(-1, String.Format("Waiting for {0} seconds...", waitingTime))
                ' The waiting time is in seconds, so 5 sleeps 5000 ms, and cancellation is not
                ' checked during the wait.
                System.Threading.Thread.Sleep(waitingTime * 1000)
                ReportLog(-1, "done." & System.Environment.NewLine)
            End If
            ' A Tuple of Integer, Integer user state tells worker_ProgressChanged to start a new
            ' trial section in the log and reset the checkboxes.
            worker.ReportProgress(0, Tuple.Create(trial, trials))
            ReportStep(0, "", True)

            ' A failure or cancellation in CheckFile or SearchForDevice ends the whole run.
            If trial = 1 Then
                'Check file.
                If Not CheckFunctionReturn(CheckFile(swapFiles), e) Then Exit Sub
                If Not CheckFunctionReturn(SearchForDevice(), e) Then Exit Sub
            End If
            ReportStep(0, "", False)
            If Not CheckFunctionReturn(ResetController(), e) Then Exit Sub
            If Not CheckFunctionReturn(DeviceStart(), e) Then Exit Sub
            If Not CheckFunctionReturn(RequestProgrammingMode(), e) Then Exit Sub
            If Not CheckFunctionReturn(EnterProgrammingMode(), e) Then Exit Sub
            If swapFiles Then
                ' Swap mode cycles through the files one per trial: with two files, trial 3 uses
                ' (3 - 1) Mod 2 = 0, the first file. This is applied after EnterProgrammingMode,
                ' so it overrides the F3 choice made there.
                firmwareFile = filesList(CInt(((trial - 1) Mod filesList.Count)))
            End If
            If Not CheckFunctionReturn(UploadingFirmwareFile(), e) Then Exit Sub
            If Not CheckFunctionReturn(CompleteProgramming(), e) Then Exit Sub
            If Not CheckFunctionReturn(NewFirmware(), e) Then Exit Sub
        Next
    End Sub

#End Region

    Private Sub worker_ProgressChanged(ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        ' The user state type decides what is updated: a tuple starts a trial, a string is log
        ' text, and a ProgressReport drives the checkboxes and labels.
        If TypeOf e.UserState Is Tuple(Of Integer, Integer) Then
            Dim parameters As Tuple(Of Integer, Integer) = e.UserState
            lblProgress.Text = String.Format("Processing {0} of {1}...", parameters.Item1, parameters.Item2)
            If parameters.Item1 <> 1 Then UpdateToLog(vbCrLf)
            UpdateToLog(String.Format("Trial {0} of {1}" & vbCrLf, parameters.Item1, parameters.Item2))
            UpdateToLog("====================================" & vbCrLf)
            progProgress.Value = 0
            For Each chkStep In chkSteps
                chkStep.Checked = False
                chkStep.Enabled = False
            Next
            lblPackets.Text = ""
            lblFirmwareID.Text = ""
        Else
            ' Out-of-range percents such as -1 or 150 are skipped, which keeps the bar's Value
            ' setter in range.
            If e.ProgressPercentage >= 0 AndAlso e.ProgressPercentage <= 100 Then
                progProgress.Value = e.ProgressPercentage
            End If
            If TypeOf e.UserState Is String Then
                UpdateToLog(e.UserState.ToString)
            ElseIf TypeOf e.UserState Is ProgressReport Then
                Dim report As ProgressReport = e.UserState
                ' A step of 6 enables the packet label and a step of 8 enables the firmware ID
                ' label together with their checkboxes; ticking step 8 also shows the ID text.
                If report.ProgressStep >= 0 Then
                    If report.OnlyEnableCheck Then
                        chkSteps(report.ProgressStep).Enabled = True
                        If report.ProgressStep = 6 Then lblPackets.Enabled = True
                        If report.ProgressStep = 8 Then lblFirmwareID.Enabled = True
                    Else
                        chkSteps(report.ProgressStep).Checked = True
                        If report.ProgressStep = 8 Then lblFirmwareID.Text = "Firmware Id found: " + vbCrLf + report.Message.Trim
                    End If
                Else
                    ' -6 is the only negative step handled; the message carries the packet count.
                    If report.ProgressStep = -6 Then lblPackets.Text = String.Format("{0} packets transfered.", report.Message)
                End If
            End If
        End If
    End Sub

    'Run after bakground worker has finished work.
    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, _
       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
       Handles worker.RunWorkerCompleted
        ' Runs on the UI thread after the worker ends by success, failure, cancellation or
        ' exception.
        EnableControls(True)
        ' False keeps the ticks and the log so the results can still be read, and only disables
        ' the checkboxes.
        ResetCheckList(False)
        Try
            devicePort.Close()
        Catch
        End Try
        ' Cancellation is checked first, then errors such as the exception SearchForDevice throws
        ' when no controller is found; a step that returned Failed reaches the last branch.
        If e.Cancelled Then
            MsgBox("Firmware update was canceled.")
        ElseIf Not e.Error Is Nothing Then
            MsgBox("Error occured: " + vbCrLf + e.Error.Message)
        Else
            MsgBox("Upload process completed, please review the log for details.")
        End If
        lblProgress.Text = ""
        progProgress.Value = 0
        ' Clearing this flag last returns btnCancel to closing the form.
        Me.IsRunning = False
        btnCancel.Enabled = True
    End Sub

End Class
