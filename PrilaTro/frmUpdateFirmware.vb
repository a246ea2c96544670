' Updates a controller's firmware over a serial port: the form collects a port choice and a
' firmware file, then a BackgroundWorker runs a fixed chain of steps. The chain checks the file
' (extracting a .zbin archive), finds the device, resets it, waits for restart, requests and
' enters programming mode, uploads by YMODEM, waits for the completion message and reads the new
' firmware id. Each step returns a FunctionState that worker_DoWork passes through
' CheckFunctionReturn, so a failure becomes an exception and a cancel sets e.Cancel, which stops
' the chain. Steps touch the UI only through worker.ReportProgress. The fields devicePort,
' devicePortName, firmwareFile and firmwareFileF3 carry state from step to step, so the step order
' matters.
Imports System.ComponentModel
Imports System.IO
Imports PrilaTro.DeviceHelpers
Imports System.IO.Ports
Imports Ionic.Zip
Public Class frmUpdateFirmware

    Private Const NAK As Integer = &H15
    Private Const XMODEM As Short = 0
    ''' <summary>
    ''' YMODEM and ONE_K are passed to xym32.xyStartTx in UploadingFirmwareFile to select the
    ''' protocol and the block-size mode.
    ''' </summary>
    Private Const YMODEM As Short = 1
    Private Const ONE_K As Short = 1

    Private _roborunForm As Roborun = Nothing
    Public Property RoborunForm() As Roborun
        Get
            Return _roborunForm
        End Get
        Set(ByVal Value As Roborun)
            _roborunForm = Value
        End Set

    End Property

    ''' <summary>
    ''' Set to True at the start of worker_DoWork and back to False in worker_RunWorkerCompleted,
    ''' while btnCancel_Click reads it on the UI thread; the lock guards that cross-thread access.
    ''' </summary>
    Private _isRunning As Boolean = False
    Private _isRunningLock As New Object()

    Public Property IsRunning() As Boolean
        Get
            SyncLock _isRunningLock
                Return _isRunning
            End SyncLock
        End Get
        Set(ByVal Value As Boolean)
            SyncLock _isRunningLock
                _isRunning = Value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Indexes 0 to 8 match the step numbers passed to ReportStep, so worker_ProgressChanged can
    ''' use a step number directly as the array index.
    ''' </summary>
    Private chkSteps() As CheckBox
    ''' <summary>
    ''' The reply markers are compared against buffer.ToUpper(), so they only match if written in
    ''' upper case; requestProgrammingString is the one value that is sent rather than matched.
    ''' </summary>
    Private Const startingString As String = "STARTING"
    Private Const requestProgrammingString As String = "w"
    Private Const enterProgrammingString As String = "IAP"
    Private Const enterProgrammingF3String As String = "F3IAP"
    Private Const waitingFirmwareString As String = "C"
    Private Const programmingCompletedString As String = "PROGRAMMING COMPLETED"
    Private Const programmingCompletedString2 As String = "DONE"
    Private Const newFirmwareString As String = "FID="

    ''' <summary>
    ''' Starts as the path from the text box; CheckFile may replace it with an extracted temp file,
    ''' and EnterProgrammingMode may swap in firmwareFileF3 before the upload reads it.
    ''' </summary>
    Private firmwareFile As String = ""
    Private firmwareFileF3 As String = ""

    ''' <summary>
    ''' An enumeration of the return values of the various methods called within the background worker's thread.
    ''' </summary>
    Private Enum FunctionState As Integer

        ''' <summary>
        ''' CheckFunctionReturn turns this value into an exception, so a failing step ends the
        ''' worker with an error.
        ''' </summary>
        Failed

        ''' The function completed succesfully.
        Succeeded

        ''' The background worker's cancellation is pending.
        Canceled

    End Enum

    ''' <summary>
    ''' A class to report progress to the UI agent during the file download.
    ''' </summary>
    Private Class ProgressReport

        ''' The index of the step in progress.
        Private _ProgressStep As Integer
        ''' <summary>
        ''' Holds 0 to 8 to address a checkbox in chkSteps, or -6 to mark a packet-count update
        ''' whose count travels in Message.
        ''' </summary>
        Public Property ProgressStep() As Integer
            Get
                Return _ProgressStep
            End Get
            Set(ByVal Value As Integer)
                _ProgressStep = Value
            End Set
        End Property

        ''' Any additional message to notify the user.
        Private _message As String
        Public Property Message() As String
            Get
                Return _message
            End Get
            Set(ByVal Value As String)
                _message = Value
            End Set
        End Property

        ''' <summary>
        ''' True means the step has started and its checkbox is only enabled; False means the step
        ''' finished and its checkbox is ticked.
        ''' </summary>
        Private _onlyEnableCheck As Boolean = False
        Public Property OnlyEnableCheck() As Boolean
            Get
                Return _onlyEnableCheck
            End Get
            Set(ByVal Value As Boolean)
                _onlyEnableCheck = Value
            End Set
        End Property


        ''' Constructor class for a ProgressReport.
        Public Sub New(ByVal progressStep As Integer, ByVal message As String, ByVal onlyEnableCheck As Boolean)
            Me.ProgressStep = progressStep
            Me.Message = message
            Me.OnlyEnableCheck = onlyEnableCheck
        End Sub

    End Class

    ''' <summary>
    ''' The list of all serial ports we scan or work with.
    ''' </summary>
    Dim portsList As New List(Of String)

    ''' <summary>
    ''' The current device serial port.
    ''' </summary>
    Dim devicePort As SerialPort = Nothing

    ''' <summary>
    ''' The saved serial port name.
    ''' </summary>
    Dim devicePortName As String = ""

    ''' <summary>
    ''' If we check only 1 serial port.
    ''' </summary>
    Dim isFixedPort As Boolean = False

    ''' <summary>
    ''' Handles the load event to initialize the form.
    ''' </summary>
    Private Sub frmUpdateFirmware_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ReDim with an upper bound of 8 gives nine slots, indexes 0 through 8, one per step
        ' checkbox.
        ReDim chkSteps(8)

        chkSteps(0) = chk0
        chkSteps(1) = chk1
        chkSteps(2) = chk2
        chkSteps(3) = chk3
        chkSteps(4) = chk4
        chkSteps(5) = chk5
        chkSteps(6) = chk6
        chkSteps(7) = chk7
        chkSteps(8) = chk8

        ' Fills the manual-port list from DeviceHelper.SerialPortNames and preselects the first
        ' entry, so manual mode has a selection whenever any port exists.
        ddlPort.Items.Clear()
        For Each portName As String In DeviceHelper.SerialPortNames
            ddlPort.Items.Add(portName)
        Next

        If ddlPort.Items.Count > 0 Then
            ddlPort.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Both radio handlers set the same rule: the port list is enabled only in manual mode, because
    ''' toggling either button raises CheckedChanged on both.
    ''' </summary>
    Private Sub radAutomatic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radAutomatic.CheckedChanged
        ddlPort.Enabled = radManual.Checked
    End Sub

    Private Sub radManual_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radManual.CheckedChanged
        ddlPort.Enabled = radManual.Checked
        If radManual.Checked Then
            ddlPort.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Function to select the firmware file to upload.
    ''' </summary>
    ''' <returns>True if the file is selected, or false if not.</returns>
    Private Function SelectFile() As Boolean
        ' Only .zbin files are checked, and they must be valid zip archives; files with any other
        ' extension are accepted as they are.
        If dlgSelectFirmware.ShowDialog(Me) = DialogResult.OK Then
            ' Clearing the box first means a rejected .zbin leaves it empty, so btnProgram_Click
            ' will prompt for a file again.
            txtFilePath.Text = ""
            Dim selectedFile As String = dlgSelectFirmware.FileName
            If Path.GetExtension(selectedFile).Equals(".zbin", StringComparison.InvariantCultureIgnoreCase) Then
                If Not ZipFile.IsZipFile(selectedFile, True) Then
                    MsgBox("The selected file is not a valid zbin file.")
                    Return False
                End If
            End If
            txtFilePath.Text = selectedFile
            txtFilePath.Refresh()
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        SelectFile()
        txtFilePath.Focus()
        txtFilePath.SelectAll()
    End Sub

    ''' <summary>
    ''' Hiding the ControlBox while a run is active removes the title-bar close button, leaving
    ''' btnCancel, relabelled "Cancel", as the only way to stop the worker.
    ''' </summary>
    Private Sub EnableControls(ByVal enabled As Boolean)
        grpController.Enabled = enabled
        grpFirmware.Enabled = enabled
        btnProgram.Enabled = enabled
        If enabled Then
            btnCancel.Text = "Close"
        Else
            btnCancel.Text = "Cancel"
        End If
        ControlBox = enabled
    End Sub

    ''' <summary>
    ''' Called with True before a run to wipe ticks and the log, and with False after a run to
    ''' disable the checkboxes while keeping ticks and log for review.
    ''' </summary>
    Private Sub ResetCheckList(ByVal clearLog As Boolean)
        For Each c As CheckBox In chkSteps
            c.Enabled = False
            If clearLog Then
                c.Checked = False
            End If
        Next
        lblPackets.Text = "xxx packets transfered."
        lblPackets.Enabled = False
        lblFirmwareID.Text = "Firmware Id found:"
        lblFirmwareID.Enabled = False
        If clearLog Then
            txtLog.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Validates in order: a manual port must be chosen, a file must be present or picked, and the
    ''' user must confirm erasure; each failed check returns before any state changes.
    ''' </summary>
    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        ResetCheckList(True)

        If radManual.Checked AndAlso ddlPort.SelectedIndex = -1 Then
            ddlPort.Focus()
            MsgBox("Select the port with the controller attached.")
            Return
        End If

        If String.IsNullOrEmpty(txtFilePath.Text.Trim()) Then
            If Not SelectFile() Then
                Return
            End If
        End If
        If Not MsgBox("You are about to load new firmware in the controller. This will cause existing code and configuration to be erased. Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Return
        End If
        ' The UI state is copied into fields here because the worker thread reads these fields,
        ' not the controls.
        isFixedPort = radManual.Checked
        firmwareFile = txtFilePath.Text
        portsList.Clear()
        ' Manual mode scans the single chosen port; automatic mode scans every port DeviceHelper
        ' reports.
        If radManual.Checked Then
            portsList.Add(ddlPort.SelectedItem.ToString())
        Else
            For Each port As String In DeviceHelper.SerialPortNames
                portsList.Add(port)
            Next
        End If
        txtLog.Clear()
        progProgress.Value = 0
        EnableControls(False)
        For Each c As CheckBox In chkSteps
            c.Checked = False
            c.Enabled = False
        Next
        lblPackets.Text = ""
        lblFirmwareID.Text = ""
        worker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' CancelAsync only raises CancellationPending, which each step polls, so the loop pumps
    ''' messages until the worker stops, letting its posted progress and completion callbacks run on
    ''' the UI thread meanwhile.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If IsRunning Then
            'User wants to cancel the process.
            btnCancel.Enabled = False

            worker.CancelAsync()
            While worker.IsBusy
                Application.DoEvents()
            End While
            btnCancel.Enabled = True
        Else
            ' With no run active the button acts as Close and ends the dialog with a Cancel
            ' result.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Appends text to the log.
    ''' </summary>
    ''' <param name="text">The text to append.</param>
    Private Sub UpdateToLog(ByVal text As String)
        txtLog.AppendText(text)
        txtLog.Select(txtLog.TextLength, 0)
        txtLog.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' ReportLog sends a String payload that worker_ProgressChanged appends to the log;
    ''' ReportProgress sends an Integer payload that moves only the bar; ReportStep uses percent -1
    ''' so the bar stays put and only the checklist changes.
    ''' </summary>
    Private Sub ReportLog(ByVal percent As Integer, ByVal message As String)
        worker.ReportProgress(percent, message)
    End Sub

    Private Sub ReportProgress(ByVal percent As Integer)
        worker.ReportProgress(percent, -1)
    End Sub

    Private Sub ReportStep(ByVal stepIndex As Integer, ByVal message As String, Optional ByVal onlyEnableCheck As Boolean = False)
        Dim report As New ProgressReport(stepIndex, message, onlyEnableCheck)
        worker.ReportProgress(-1, report)
    End Sub

    ''' <summary>
    ''' Checks the firmware file to upload.
    ''' </summary>
    ''' <returns>True if we have a valid file, False otherwise.</returns>
    Private Function CheckFile() As FunctionState

        ' Clearing the F3 path keeps an earlier run's extracted file from being picked when the
        ' current file is not an archive.
        firmwareFileF3 = ""

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Checking file: " & firmwareFile & vbCrLf)

        ' A plain firmware file only has to exist; a .zbin archive is validated and extracted so
        ' later steps work with ordinary files.
        If File.Exists(firmwareFile) Then
            If Path.GetExtension(firmwareFile).Equals(".zbin", StringComparison.InvariantCultureIgnoreCase) Then
                Dim tempPath As String = System.IO.Path.GetTempPath()
                Using theZip As ZipFile = ZipFile.Read(firmwareFile)

                    ' Only .bin and .obj entries count as firmware; other archive entries are
                    ' ignored in both loops below.
                    Dim fwFiles As ICollection(Of Ionic.Zip.ZipEntry) = theZip.SelectEntries("name = *.bin OR name = *.obj")
                    ' let's validate that indeed we have valid content.
                    Dim fwFiles_F3 As Integer = 0
                    Dim fwFiles_Adj As Integer = 0

                    For Each e As Ionic.Zip.ZipEntry In fwFiles
                        If (worker.CancellationPending) Then
                            Return FunctionState.Canceled
                        End If

                        ' An entry is classed as F3 firmware by the "F3_" name prefix,
                        ' case-insensitive; every other firmware entry counts as the older
                        ' firmware.
                        If e.FileName.StartsWith("F3_", StringComparison.InvariantCultureIgnoreCase) Then
                            fwFiles_F3 += 1
                        Else
                            fwFiles_Adj += 1
                        End If
                    Next

                    ' Exactly one of each kind is required, so an archive with two non-F3 files,
                    ' or none of either kind, fails before anything is extracted.
                    If fwFiles_F3 <> 1 OrElse fwFiles_Adj <> 1 Then
                        ' should find exactly 1 F3 and 1 older firmware file in the archive.
                        ReportLog(0, "Frimware zbin file should contain one F3 firmware file and one older firmware file." & vbCrLf)
                        Return FunctionState.Failed
                    End If

                    ' let's extract the firmware knowing it has correct format.
                    Dim Total As Integer = 0
                    For Each e As Ionic.Zip.ZipEntry In fwFiles
                        If (worker.CancellationPending) Then
                            Return FunctionState.Canceled
                        End If

                        ' Extract writes the entry under tempPath with its own name, so this
                        ' combined path is where the extracted file ends up.
                        Dim outputFilePath As String = System.IO.Path.Combine(tempPath, e.FileName)

                        ReportLog(Total, "Extracting: " & e.FileName & "...")

                        Try
                            e.Extract(tempPath, _
                                          ExtractExistingFileAction.OverwriteSilently)
                            ' With exactly two entries, progress goes 0, then 50 after the first
                            ' extraction, then 100 after the second.
                            Total += 50
                            ReportLog(Total, "Done." & vbCrLf)
                        Catch ex As Exception
                            ReportLog(Total, "Failed." & vbCrLf)

                            Return FunctionState.Failed
                        End Try

                        ' After the loop, firmwareFile points at the extracted older firmware, and
                        ' the F3 path is kept so EnterProgrammingMode can choose once the device
                        ' identifies itself.
                        If e.FileName.StartsWith("F3_", StringComparison.InvariantCultureIgnoreCase) Then
                            firmwareFileF3 = outputFilePath
                        Else
                            firmwareFile = outputFilePath
                        End If
                    Next

                End Using
            Else

                ReportLog(100, "Passed." & vbCrLf)
            End If
        Else

            ReportLog(0, "File not found." & vbCrLf)

            Return FunctionState.Failed

        End If

        Return FunctionState.Succeeded

    End Function

    ''' <summary>
    ''' Checks a given serial port.
    ''' </summary>
    ''' <param name="portName">The name of the port to check.</param>
    ''' <param name="justOpen">If true - only check if the port is busy. If false - have a device on the port.</param>
    ''' <returns>True if we have identified a device connected, False if not.</returns>
    Private Function CheckPort(ByVal portName As String, justOpen As Boolean) As FunctionState

        ' timeToReply is used both as the write timeout and as the wait before reading the reply,
        ' in milliseconds.
        Dim timeToReply As Integer = 50
        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        Dim com As SerialPort
        ' Failure to open (absent or busy port) counts as not found, so the search moves on to the
        ' next port.
        Try
            com = New SerialPort(portName)
            com.BaudRate = DeviceHelper.BaudRate
            com.DataBits = DeviceHelper.DataBits
            com.Parity = DeviceHelper.Parity
            com.StopBits = DeviceHelper.StopBits
            com.Handshake = DeviceHelper.Handshake
            com.Open()
        Catch ex As Exception
            Return FunctionState.Failed
        End Try

        If (worker.CancellationPending) Then
            Try
                com.Close()
            Catch

            End Try
            Return FunctionState.Canceled
        End If

        ' For a manually chosen port a successful open is enough; otherwise the discovery string
        ' is sent and everything buffered after the wait must contain the expected reply.
        If Not justOpen Then
            Try
                com.DiscardInBuffer()
                com.DiscardOutBuffer()
                com.WriteTimeout = timeToReply
                com.Write(DeviceHelper.DiscoveryToSend)
                System.Threading.Thread.Sleep(timeToReply)
                Dim fromPortBuffer As String = com.ReadExisting()
                If fromPortBuffer.IndexOf(DeviceHelper.DiscoveryToRecieve) < 0 Then
                    Try
                        com.Close()
                    Catch

                    End Try
                    Return FunctionState.Failed
                End If
            Catch ex As Exception

                Try
                    com.Close()
                Catch

                End Try

                Return FunctionState.Failed
            End Try
        End If

        ' On success the port is left open and stored for the following steps; every failure path
        ' above closes it first.
        devicePort = com
        devicePortName = com.PortName

        Return FunctionState.Succeeded

    End Function

    ''' <summary>
    ''' Searches for the device if connected over serial ports.
    ''' </summary>
    ''' <returns>True if the function completed sucessfully, false if a controller is not found.</returns>
    Private Function SearchForDevice() As FunctionState

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ' Progress rises only on misses, for example with four ports, one miss gives 25 and two
        ' give 50.
        Dim current As Integer = 0
        Dim total As Integer = 0

        ReportLog(total, vbCrLf & "Searching for device..." & vbCrLf)
        For Each port As String In portsList

            If (worker.CancellationPending) Then
                Return FunctionState.Canceled
            End If

            ReportLog(total, "Checking " & port & "...")

            ' isFixedPort is passed as justOpen, so in manual mode the single port is accepted as
            ' soon as it opens.
            Select Case CheckPort(port, isFixedPort)
                Case FunctionState.Succeeded
                    'Device Found!
                    ReportLog(total, "device found." & vbCrLf & vbCrLf)
                    ReportLog(100, "Controller found on " & port & "." & vbCrLf)

                    Return FunctionState.Succeeded
                Case FunctionState.Canceled
                    Return FunctionState.Canceled
                Case Else
                    ' not found
                    current += 1
                    total = CInt((current / portsList.Count) * 100)
                    ReportLog(total, "device not found." & vbCrLf)
            End Select
        Next

        ' Reached when every port failed or the list is empty; the exception ends DoWork and
        ' reaches worker_RunWorkerCompleted as e.Error.
        Throw New Exception("Controller was not found.")

    End Function

    ''' <summary>
    ''' Sends the %reset 321654987 command if communicative device is connected.
    ''' </summary>
    ''' <returns>True if the function completed sucessfully, false if a controller is not found.</returns>
    Private Function ResetController() As FunctionState

        ' Each step follows the same pattern: ReportStep with True enables its checkbox on entry,
        ' and ReportStep without the flag ticks it on success.
        ReportStep(1, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Resetting the controller...")

        Try

            devicePort.WriteTimeout = 50
            ' The command ends with a carriage return, and the 50 ms write timeout turns a stalled
            ' port into an exception and a Failed result.
            devicePort.Write("%reset 321654987" & Chr(13))

        Catch ex As Exception
            ReportLog(0, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

        ReportLog(100, "done." & vbCrLf)
        ReportStep(1, "")

        Return FunctionState.Succeeded

    End Function

    ''' <summary>
    ''' Waits for the device to start (watchdog reset).
    ''' </summary>
    ''' <returns>True on success, false on error.</returns>
    Private Function DeviceStart() As FunctionState

        ReportStep(2, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Waiting for device restart...")

        ' Reads accumulate in buffer across polls because the marker can arrive split over several
        ' reads.
        System.Threading.Thread.Sleep(50)

        Try
            devicePort.ReadTimeout = 50
            Dim buffer As String = ""
            ' Up to 300 polls with a 100 ms sleep each gives roughly a 30 second wait for the
            ' restart marker; the bar advances by i/300.
            Dim repeatTimes As Integer = 300
            For i As Integer = 1 To repeatTimes

                If (worker.CancellationPending) Then
                    Return FunctionState.Canceled
                End If

                buffer &= devicePort.ReadExisting()
                ReportLog(CInt((i / repeatTimes) * 100), "")
                If buffer.ToUpper().Contains(startingString) Then
                    ReportLog(100, "done." & vbCrLf)
                    ReportStep(2, "")
                    Return FunctionState.Succeeded
                End If
                System.Threading.Thread.Sleep(100)

            Next

        Catch ex As Exception
            ReportLog(0, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

        ReportLog(0, "error." & vbCrLf & "Device starting string not detected." & vbCrLf)
        Return FunctionState.Failed

    End Function

    ''' <summary>
    ''' Sends the "w" request for programming mode.
    ''' </summary>
    ''' <returns>True if the request succeeded, false on error.</returns>
    Private Function RequestProgrammingMode() As FunctionState

        ReportStep(3, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If
        ReportLog(0, "Requesting programming mode...")

        Try
            devicePort.WriteTimeout = 50

            ' The request character is sent 20 times at 20 ms intervals without reading replies;
            ' the replies stay in the port's input buffer for EnterProgrammingMode to read.
            Dim repeatTimes As Integer = 20
            For i As Integer = 1 To repeatTimes

                If (worker.CancellationPending) Then
                    Return FunctionState.Canceled
                End If

                devicePort.Write(requestProgrammingString)
                System.Threading.Thread.Sleep(20)

                ReportLog(CInt((i / repeatTimes) * 100), "")

            Next

        Catch ex As Exception
            ReportLog(-1, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

        ReportLog(100, "done." & vbCrLf)
        ReportStep(3, "")
        Return FunctionState.Succeeded

    End Function

    ''' <summary>
    ''' Enters the programming mode.
    ''' </summary>
    ''' <returns>True if successful, False on error.</returns>
    Private Function EnterProgrammingMode() As FunctionState

        ReportStep(4, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Waiting enter programming mode...")

        ' A single read after 50 ms takes whatever accumulated since the requests; "F3IAP" also
        ' contains "IAP", so both device kinds pass the first check.
        System.Threading.Thread.Sleep(50)
        Try
            devicePort.ReadTimeout = 50
            Dim buffer As String = devicePort.ReadExisting()
            If Not buffer.ToUpper().Contains(enterProgrammingString) Then
                ReportLog(0, "error." & vbCrLf & "Device programming mode not detected." & vbCrLf)
                Return FunctionState.Failed
            End If

            ' The extracted F3 file is used only when the device reports "F3IAP" and the archive
            ' supplied one; otherwise firmwareFile stays as set by CheckFile.
            If buffer.ToUpper().Contains(enterProgrammingF3String) AndAlso firmwareFileF3 <> "" Then
                firmwareFile = firmwareFileF3
            End If

            ReportLog(100, "done." & vbCrLf)
            ReportStep(4, "")
            ReportStep(5, "", True)

            If (worker.CancellationPending) Then
                Return FunctionState.Canceled
            End If

            ReportLog(0, "Using " & Path.GetFileName(firmwareFile) & vbCrLf)
            ReportLog(0, "Checking device...")
            ' If the "C" readiness marker was not in the first read, one more read after a
            ' one-second pause must contain it; that second read replaces the buffer rather than
            ' adding to it.
            If Not buffer.ToUpper().Contains(waitingFirmwareString) Then
                System.Threading.Thread.Sleep(1000)
                devicePort.ReadTimeout = 50
                buffer = devicePort.ReadExisting()
                If Not buffer.ToUpper().Contains(waitingFirmwareString) Then
                    ReportLog(0, "error." & vbCrLf & "Device not waiting for firmware file." & vbCrLf)
                    Return FunctionState.Failed
                End If
            End If

            ReportLog(100, "waiting for firmware file." & vbCrLf)
            ReportStep(5, "")

        Catch ex As Exception
            ReportLog(0, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

        Return FunctionState.Succeeded

    End Function

    ''' <summary>
    ''' Maps the .NET port's baud rate to the wsc32 constant for the standard rates; any other rate
    ''' is passed through as the raw number.
    ''' </summary>
    Private Function GetBaudNum() As Integer
        Select Case devicePort.BaudRate
            Case 2400
                Return wsc32.WSC_Baud2400
            Case 4800
                Return wsc32.WSC_Baud4800
            Case 9600
                Return wsc32.WSC_Baud9600
            Case 19200
                Return wsc32.WSC_Baud19200
            Case 38400
                Return wsc32.WSC_Baud38400
            Case 57600
                Return wsc32.WSC_Baud57600
            Case 115200
                Return wsc32.WSC_Baud115200
            Case Else
                Return devicePort.BaudRate
        End Select

    End Function


    ''' <summary>
    ''' Translates a negative wsc32 result into text; for WSC_WIN32ERR the 120-character buffer is
    ''' filled by SioWinError and returned.
    ''' </summary>
    Public Function GetErrorText(ByVal ErrorCode As Integer) As String
        Dim errMac As New String(CChar(" "), 120)
        Select Case ErrorCode
            Case wsc32.IE_BADID : Return ("Invalid COM port name")
            Case wsc32.IE_OPEN : Return ("COM port already open")
            Case wsc32.IE_NOPEN : Return ("Cannot open COM port")
            Case wsc32.IE_MEMORY : Return ("Unable to allocate memory")
            Case wsc32.IE_DEFAULT : Return ("Error in default parameters")
            Case wsc32.IE_HARDWARE : Return ("Hardware not present")
            Case wsc32.IE_BYTESIZE : Return ("Unsupported byte size")
            Case wsc32.IE_BAUDRATE : Return ("Unsupported baud rate")
            Case wsc32.WSC_NO_DATA : Return ("No data")
            Case wsc32.WSC_RANGE : Return ("Parameter out of range")
            Case wsc32.WSC_ABORTED : Return ("Evaluation version corrupted")
            Case wsc32.WSC_EXPIRED : Return ("Evaluation version expired or SioKeyCode not called")
            Case wsc32.WSC_BUFFERS : Return ("Cannot allocate memory for buffers")
            Case wsc32.WSC_THREAD : Return ("Cannot start thread")
            Case wsc32.WSC_KEYCODE : Return ("Bad key code")
            Case wsc32.WSC_WIN32ERR
                wsc32.SioWinError(errMac, 120)
                Return errMac


            ' These cases have empty bodies, so they leave the Select and get the generic "Error
            ' code" text below.
            Case wsc32.WSC_TIMEOUT
            Case -9
            Case -8
            Case -7
            Case -6

        End Select

        Return ("Error code " & Str(ErrorCode))
    End Function

    ''' <summary>
    ''' Uploads the firmware file.
    ''' </summary>
    ''' <returns>True if successful, False on error.</returns>
    Private Function UploadingFirmwareFile() As FunctionState

        ReportStep(6, "", True)
        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Uploading firmware file...")

        Dim res As Integer = 0
        Dim tempPortName As String = devicePort.PortName
        ' The port index comes from the characters after the first three of the name, minus one;
        ' "COM3" gives 2 and "COM10" gives 9.
        Dim port As Integer = CInt(Val(tempPortName.Substring(3)) - 1)

        Try
            Dim inFile As New FileInfo(firmwareFile)
            Dim baudNum As Integer = GetBaudNum()

            ' The directory gets a trailing backslash and, like the file name, a NUL terminator,
            ' because both strings go to the native xym32 calls.
            Dim startPath As String = inFile.DirectoryName
            If Not startPath.EndsWith("\") Then
                startPath &= "\"
            End If
            startPath &= vbNullChar ' this is the thing I need to do to make it work.

            Dim fileName As String = inFile.Name & vbNullChar

            ' The .NET SerialPort is closed so the native library can open the same port;
            ' CompleteProgramming reopens it afterwards by devicePortName.
            devicePort.Close()

            System.Threading.Thread.Sleep(50)

            ' SioKeyCode runs before any other Sio call; GetErrorText's message for WSC_EXPIRED
            ' refers to it not being called.
            If wsc32.SioKeyCode(602680086) < 0 Then
                ReportLog(-1, "error." & vbCrLf & "Bad key code" & vbCrLf)
                Return FunctionState.Failed
            End If

            ' SioReset opens the port on the native side, and a negative result is an error code
            ' turned into text by GetErrorText.
            res = wsc32.SioReset(port, 2048, 2048)

            If res < 0 Then
                ReportLog(-1, "error." & vbCrLf & GetErrorText(res) & vbCrLf)
                Return FunctionState.Failed
            End If
            ReportLog(-1, vbCrLf)
            ' The version is shown as its three lowest hex digits, so &H123 prints as "1.2.3" with
            ' vH, vM and vL in that order.
            Dim version As Integer = wsc32.SioInfo(wsc32.WSC_GET_VERSION)
            Dim vL As String = Hex(15 And version)
            version = version \ 16
            Dim vM As String = Hex(15 And version)
            version = version \ 16
            Dim vH As String = Hex(15 And version)

            If wsc32.SioInfo(51) <> 0 Then
                ReportLog(-1, "Win32 WSC Version " & vH & "." & vM & "." & vL & "." & vbCrLf)
            Else
                ReportLog(-1, "Win16 WSC Version " & vH & "." & vM & "." & vL & "." & vbCrLf)
            End If

            ' Baud rate and 8N1 framing are set before xyAcquire takes the port for the transfer
            ' and the files directory is set.
            res = wsc32.SioBaud(port, baudNum)
            ReportLog(-1, tempPortName & " reset." & vbCrLf)
            res = wsc32.SioParms(port, wsc32.WSC_NoParity, wsc32.WSC_OneStopBit, wsc32.WSC_WordLength8)

            res = xym32.xyAcquire(port, port)
            res = xym32.xySetString(port, xym32.XY_SET_FILES_DIR, startPath) ' set path

            version = xym32.xyGetParameter(port, xym32.XY_GET_VERSION)
            vL = Hex(15 And version)
            version = version \ 16
            vM = Hex(15 And version)
            version = version \ 16
            vH = Hex(15 And version)
            ReportLog(-1, "XYM Version " & vH & "." & vM & "." & vL & "." & vbCrLf)

            ReportLog(-1, "Starting YMODEM Send..." & vbCrLf)
            ReportLog(-1, "Opening file " & firmwareFile & vbCrLf)
            ReportLog(-1, "File size: " & inFile.Length.ToString("###,###,###,###") & " bytes." & vbCrLf)
            ' totalSize is the expected packet count in 1 KB blocks, rounded up, so a 2500-byte
            ' file needs 3 packets.
            Dim totalSize As Integer = CInt(Int(Math.Ceiling(inFile.Length / 1024)))

            res = xym32.xyStartTx(port, fileName, ONE_K, YMODEM)

            Dim n As Integer
            Dim t As Integer = -1
            Dim p As Integer = -1
            Dim MSS As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(82)


            ' Each pass checks for cancellation, drives the transfer ten times, drains status
            ' messages into the log, then updates the packet count; a driver result of 0 is taken
            ' as the end of the transfer.
            While True

                If (worker.CancellationPending) Then
                    Try
                        res = xym32.xyRelease()
                        res = wsc32.SioDone(port)
                    Catch

                    End Try
                    Return FunctionState.Canceled
                End If

                For n = 1 To 10
                    res = xym32.xyDriver(port)
                Next n
                ' The fixed-length buffer is refilled with spaces before each drain, and the NUL
                ' characters in each message are turned into line breaks for the log.
                MSS.Value = Space(81)
                While xym32.xyGetMessage(port, MSS.Value, 80) > 0
                    ReportLog(-1, MSS.Value?.Replace(vbNullChar, vbCrLf).Trim() & vbCrLf)
                End While
                If res = 0 Then
                    ' Ending with fewer packets than totalSize is an error; with 3 expected and 2
                    ' sent the message reads "Only 2 packets uploaded out of 3.", and t = -1 is
                    ' shown as 0.
                    If t < totalSize Then
                        Throw New Exception(String.Format("Only {0} packets uploaded out of {1}.", IIf(t < 0, 0, t), totalSize))
                    End If

                    ReportLog(100, String.Format(vbCrLf & "{0} packets transfered.", t) & vbCrLf)
                    ReportStep(6, "")
                    res = xym32.xyRelease()
                    res = wsc32.SioDone(port)
                    Return FunctionState.Succeeded
                End If
                ' t only ever grows, and the label and bar update only when it changes; step -6
                ' routes the count to lblPackets instead of a checkbox.
                Dim xymrc As Integer = xym32.xyGetParameter(port, xym32.XY_GET_PACKET)
                If xymrc > t Then t = xymrc
                If t <> p Then
                    ReportStep(-6, t.ToString)
                    p = t
                    ReportProgress(CInt((t / totalSize) * 100))
                End If
                System.Threading.Thread.Sleep(10)
            End While

        Catch ex As Exception
            ' Every exit from the transfer releases the transfer and closes the native port,
            ' whether it succeeds, is cancelled or fails.
            Try
                res = xym32.xyRelease()
                res = wsc32.SioDone(port)
            Catch

            End Try

            ReportLog(0, "Error: " & ex.Message & vbCrLf)
            Return FunctionState.Failed

        End Try

    End Function


    ''' <summary>
    ''' Completes the programming.
    ''' </summary>
    ''' <returns>True if successful, False on error.</returns>
    Private Function CompleteProgramming() As FunctionState

        ReportStep(7, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Checking device...")

        Try
            ' A new SerialPort is built on the saved port name with DeviceHelper's settings, since
            ' the earlier one was closed for the native upload.
            devicePort = New SerialPort(devicePortName)
            devicePort.BaudRate = DeviceHelper.BaudRate
            devicePort.DataBits = DeviceHelper.DataBits
            devicePort.Parity = DeviceHelper.Parity
            devicePort.StopBits = DeviceHelper.StopBits
            devicePort.Handshake = DeviceHelper.Handshake
            devicePort.Open()

            devicePort.ReadTimeout = 50
            Dim buffer As String = ""
            ' Polls 20 times at 100 ms, about two seconds, for either completion marker, adding
            ' each read to buffer.
            Dim repeatTimes As Integer = 20
            For i As Integer = 1 To repeatTimes

                If (worker.CancellationPending) Then
                    Return FunctionState.Canceled
                End If

                buffer &= devicePort.ReadExisting()
                ReportLog(CInt((i / repeatTimes) * 100), "")
                If buffer.ToUpper().Contains(programmingCompletedString) Or buffer.ToUpper().Contains(programmingCompletedString2) Then
                    ReportLog(100, "programming completed." & vbCrLf)
                    ReportStep(7, "")
                    Return FunctionState.Succeeded
                End If
                System.Threading.Thread.Sleep(100)
            Next

        Catch ex As Exception
            ReportLog(0, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

        ReportLog(0, "error." & vbCrLf & "Programming completed message not detected." & vbCrLf)
        Return FunctionState.Failed

    End Function
    Private Function NewFirmware() As FunctionState

        ReportStep(8, "", True)

        If (worker.CancellationPending) Then
            Return FunctionState.Canceled
        End If

        ReportLog(0, "Checking firmware...")

        Try
            ' Keeps reading on the port opened by CompleteProgramming, which must run first.
            devicePort.ReadTimeout = 50
            Dim buffer As String = ""
            Dim repeatTimes As Integer = 20
            For i As Integer = 1 To repeatTimes

                If (worker.CancellationPending) Then
                    Return FunctionState.Canceled
                End If

                buffer &= devicePort.ReadExisting()
                ReportLog(CInt((i / repeatTimes) * 100), "")
                If buffer.ToUpper().Contains(newFirmwareString) Then
                    ' The id is everything after "FID=" (4 characters) in the gathered text, so
                    ' "xxFID=ABC" gives "ABC".
                    Dim firmwareId As String = buffer.Substring(buffer.ToUpper().IndexOf(newFirmwareString) + 4)
                    ReportLog(100, "new firmware detected." & vbCrLf & firmwareId & vbCrLf)
                    ReportStep(8, firmwareId)
                    Return FunctionState.Succeeded
                End If
                System.Threading.Thread.Sleep(100)
            Next

            ' If no "FID=" marker arrives within the 20 polls, the step still returns Succeeded,
            ' leaving checkbox 8 enabled but unticked.
            Return FunctionState.Succeeded

        Catch ex As Exception
            ReportLog(0, "error." & vbCrLf & ex.Message & vbCrLf)
            Return FunctionState.Failed
        End Try

    End Function

    ''' <summary>
    ''' Failed becomes an exception whose text worker_RunWorkerCompleted shows; Canceled sets
    ''' e.Cancel so the completion handler sees e.Cancelled; both stop worker_DoWork.
    ''' </summary>
    Private Function CheckFunctionReturn(ByVal state As FunctionState, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Select Case state
            Case FunctionState.Succeeded
                Return True
            Case FunctionState.Failed
                Throw New Exception("See log for details.")
            Case FunctionState.Canceled
                e.Cancel = True
                Return False
        End Select

        Return True

    End Function

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker.DoWork

        IsRunning = True

        ' Step 0 covers both the file check and the device search, so it is enabled before them
        ' and ticked only after both succeed.
        ReportStep(0, "", True)


        If Not CheckFunctionReturn(CheckFile(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(SearchForDevice(), e) Then
            Return
        End If

        ReportStep(0, "")

        ' The order is required: SearchForDevice opens devicePort for the next steps, CheckFile
        ' sets firmwareFileF3 for EnterProgrammingMode, and the upload closes the port that
        ' CompleteProgramming reopens.
        If Not CheckFunctionReturn(ResetController(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(DeviceStart(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(RequestProgrammingMode(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(EnterProgrammingMode(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(UploadingFirmwareFile(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(CompleteProgramming(), e) Then
            Return
        End If

        If Not CheckFunctionReturn(NewFirmware(), e) Then
            Return
        End If

    End Sub

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles worker.ProgressChanged

        ' Percentages outside 0 to 100, such as the -1 from ReportStep, leave the bar as it is.
        If e.ProgressPercentage >= 0 AndAlso e.ProgressPercentage <= 100 Then
            progProgress.Value = e.ProgressPercentage
        End If

        ' A String payload goes to the log and a ProgressReport to the checklist; the Integer
        ' payload from ReportProgress matches neither branch, so only the bar moves.
        If TypeOf e.UserState Is String Then
            UpdateToLog(e.UserState.ToString())
        ElseIf TypeOf e.UserState Is ProgressReport Then
            Dim report As ProgressReport = CType(e.UserState, ProgressReport)
            If report.ProgressStep >= 0 Then
                If report.OnlyEnableCheck Then
                    chkSteps(report.ProgressStep).Enabled = True
                    ' Steps 6 and 8 also enable their labels, the packet count and the firmware
                    ' id.
                    If report.ProgressStep = 6 Then
                        lblPackets.Enabled = True
                    End If
                    If report.ProgressStep = 8 Then
                        lblFirmwareID.Enabled = True
                    End If
                Else
                    chkSteps(report.ProgressStep).Checked = True
                    If report.ProgressStep = 8 Then
                        lblFirmwareID.Text = "Firmware Id found: " & report.Message
                    End If
                End If
            Else
                ' Negative steps address no checkbox; -6 carries the packet count shown in
                ' lblPackets.
                If report.ProgressStep = -6 Then
                    lblPackets.Text = String.Format("{0} packets transfered.", report.Message)
                End If
            End If
        End If

    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted

        ' Controls come back and checkboxes are disabled, but ticks and log stay so the user can
        ' see how far the run got.
        EnableControls(True)
        ResetCheckList(False)

        ' The Try covers both a close error and devicePort still being Nothing when no device was
        ' ever found.
        Try
            devicePort.Close()
        Catch

        End Try

        ' Cancellation is checked first because a cancelled run leaves no error; any step failure
        ' or the search exception arrives as e.Error.
        If e.Cancelled Then
            MsgBox("Firmware update was canceled.")
        ElseIf e.Error IsNot Nothing Then
            MsgBox("Error occured: " & vbCrLf & e.Error.Message)
        Else
            MsgBox("Upload process completed, please review the log for details.")
        End If

        progProgress.Value = 0

        ' Clearing IsRunning last makes btnCancel close the form again instead of cancelling.
        IsRunning = False
        btnCancel.Enabled = True

    End Sub

End Class
