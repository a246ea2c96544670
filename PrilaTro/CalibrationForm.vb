' A calibration dialog that runs analog-input and amperage calibration routines on a connected
' device by sending text commands from background workers while a modal progress form blocks the
' UI. Each button or calibration control hands a BackgroundWorker to PerformOperation, which
' starts it and shows the progress form until the shared completion handler sets that form's
' DialogResult. Worker threads report percentages through the shared ProgressChanged handler, poll
' cancellation through CheckCancellation, and ask the user questions through ShowMessage, which
' marshals to the UI thread. Device and NumChannels must be set before the form loads, and
' SetCalibrationParams supplies the per-amp settings.
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.TreeHelpers
Imports System.Threading

Public Class CalibrationForm
    ''' <summary>
    ''' One progress form is reused for every operation, so its Caption, Progress, Worker,
    ''' ErrorMessage and DialogResult carry over from the previous run until PerformOperation and
    ''' the completion handler overwrite them.
    ''' </summary>
    Private frmProgress As New ProgressForm()
    Dim _device As RoboRunDevice = Nothing
    Dim _numChannels As Integer = 0

    ''' <summary>
    ''' Count of amp channels taken from SetCalibrationParams; it bounds the loop in
    ''' workerAmpsResetCalib_DoWork, and zero makes that loop send nothing.
    ''' </summary>
    Dim numAmps As Integer = 0
    ''' <summary>
    ''' These four fields are filled by DoCalibration on the UI thread just before workerAmpsCalib
    ''' starts, and are read only by workerAmpsCalib_DoWork on the worker thread.
    ''' </summary>
    Dim ampsIndex As Integer
    Dim applyPowerCommand As String
    Dim rLoad As Double
    Dim maxPWM As Double

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The worker is started before ShowDialog, so the call blocks here until
    ''' worker_RunWorkerCompleted sets frmProgress.DialogResult; that value (OK, Cancel or Abort) is
    ''' what the caller receives.
    ''' </summary>
    Private Function PerformOperation(ByVal caption As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal userState As Object) As Windows.Forms.DialogResult
        frmProgress.Caption = caption
        frmProgress.Progress = 0
        frmProgress.Worker = worker
        worker.RunWorkerAsync(userState)
        Return frmProgress.ShowDialog(Me)
    End Function

    Private Sub ReportProgressError(ByVal message As String)
        ' OK means the worker finished normally, so nothing is reported; Cancel is shown silently,
        ' Abort adds the worker's exception text to the message, and any other result shows the
        ' message alone.
        If frmProgress.DialogResult = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        If frmProgress.DialogResult = Windows.Forms.DialogResult.Cancel Then
        ElseIf frmProgress.DialogResult = Windows.Forms.DialogResult.Abort Then
            MsgBox(message & vbNewLine & frmProgress.ErrorMessage, MsgBoxStyle.OkOnly)
        Else
            MsgBox(message, MsgBoxStyle.OkOnly)
        End If
    End Sub

    ' Called by the worker thread.
    Private Function CheckCancellation(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        ' Setting e.Cancel makes RunWorkerCompleted report Cancelled, which the completion handler
        ' turns into a Cancel dialog result instead of OK.
        If worker.CancellationPending Then
            e.Cancel = True
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles workerAnaResetCalib.ProgressChanged, workerAnaCalibrate.ProgressChanged, workerAmpsCalib.ProgressChanged, workerAmpsResetCalib.ProgressChanged
        ' Only positive percentages move the progress bar; a zero report leaves the display
        ' unchanged.
        If e.ProgressPercentage > 0 Then
            frmProgress.Progress = e.ProgressPercentage
            Application.DoEvents()
        ElseIf e.ProgressPercentage = 0 Then
            ' Nothing to do. Just Show message.
        End If
    End Sub

    ' Called by the UI thread.
    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles workerAnaResetCalib.RunWorkerCompleted, workerAnaCalibrate.RunWorkerCompleted, workerAmpsCalib.RunWorkerCompleted, workerAmpsResetCalib.RunWorkerCompleted
        ' Cancellation is tested before Error, so a cancelled run never shows an error message.
        ' Setting DialogResult on the modal progress form ends its ShowDialog in PerformOperation.
        If e.Cancelled Then
            frmProgress.ErrorMessage = ""
            frmProgress.DialogResult = Windows.Forms.DialogResult.Cancel
        ElseIf Not e.Error Is Nothing Then
            frmProgress.ErrorMessage = e.Error.Message
            frmProgress.DialogResult = Windows.Forms.DialogResult.Abort
        Else
            frmProgress.ErrorMessage = ""
            frmProgress.DialogResult = Windows.Forms.DialogResult.OK
        End If
        frmProgress.Hide()
    End Sub

    ''' <summary>
    ''' Write-only from outside; CalibrationForm_Load throws if this is still Nothing, so callers
    ''' must assign it before showing the form.
    ''' </summary>
    Public Property Device() As RoboRunDevice
        Private Get
            Return _device
        End Get
        Set(ByVal value As RoboRunDevice)
            _device = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only from outside; it sets how many analog channels the analog workers configure,
    ''' query and parse, and every ?AI response must carry exactly this many values.
    ''' </summary>
    Public Property NumChannels() As Integer
        Private Get
            Return _numChannels
        End Get
        Set(ByVal value As Integer)
            _numChannels = value
        End Set
    End Property

    'MessageBox called from the worker thread
    Private Delegate Function ShowMessageDelegate(ByVal prompt As Object, ByVal buttons As MsgBoxStyle, ByVal title As String) As MsgBoxResult
    ''' <summary>
    ''' Runs on the UI thread only when reached through ShowMessage; the optional defaults mirror
    ''' MsgBox.
    ''' </summary>
    Private Function ShowMessageMethod(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = vbOKOnly, Optional ByVal title As String = Nothing) As MsgBoxResult
        Return MsgBox(prompt, buttons, title)
    End Function

    Private Function ShowMessage(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = vbOKOnly, Optional ByVal title As String = Nothing) As MsgBoxResult
        ' Invoke runs the message box on the UI thread and blocks the calling worker until the
        ' user answers, so the worker's next step can depend on the reply.
        Return Invoke(New ShowMessageDelegate(AddressOf ShowMessageMethod), prompt, buttons, title)
    End Function

    Public Sub SetCalibrationParams(ByVal [params] As CalibrationParametersConfig)
        ' Up to four amp controls exist; a control is enabled only when NumAmps exceeds its
        ' position minus one, e.g. NumAmps = 2 enables calAmps1 and calAmps2.
        numAmps = [params].NumAmps
        Me.calAmps1.Enabled = [params].NumAmps > 0
        Me.calAmps2.Enabled = [params].NumAmps > 1
        Me.calAmps3.Enabled = [params].NumAmps > 2
        Me.calAmps4.Enabled = [params].NumAmps > 3
        Me.calAmps1.MaxPWM = [params].MaxPWM1
        Me.calAmps1.RLoad = [params].RLoad1
        Me.calAmps2.MaxPWM = [params].MaxPWM2
        Me.calAmps2.RLoad = [params].RLoad2
        Me.calAmps3.MaxPWM = [params].MaxPWM3
        Me.calAmps3.RLoad = [params].RLoad3
        Me.calAmps4.MaxPWM = [params].MaxPWM4
        Me.calAmps4.RLoad = [params].RLoad4

    End Sub

#Region "Analog inputs"
    Private Sub workerAnaResetCalib_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerAnaResetCalib.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Each channel gets two steps, one mode change and one calibration reset. With NumChannels
        ' = 4, totalSteps is 8 and the first pass reports 13, 25, 38, 50 (100 * i / 8 converted to
        ' Integer with rounding).
        Dim totalSteps As Integer = 2 * NumChannels

        'Set each channel to Analog
        Dim i As Integer
        For i = 1 To NumChannels
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            Device.SendCommand("^AMOD " & i.ToString & " 1")
            worker.ReportProgress(100 * i / totalSteps)
        Next

        ' Sent between the two passes, followed by a half-second pause before the calibration
        ' values are reset.
        Device.SendCommand("!d 0")
        System.Threading.Thread.Sleep(500)

        'Reset Calibration values
        For i = 1 To NumChannels
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            Device.SendCommand("^ZAIC " & i.ToString & " 0")
            ' The second pass continues the progress from the halfway point, so the final report
            ' is 100.
            worker.ReportProgress(100 * (NumChannels + i) / totalSteps)
        Next
        System.Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Calibrates the analog input calibration through the following sequence
    '''   All analog inputs are set to irrelevant value.
    '''   100 analog values are read allowing some time in-between each read.
    '''   Calibration step is calculated so that
    '''   The read analog average should be 2500 and not the virtual inputs value.
    ''' </summary>
    Private Sub workerAnaCalibrate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerAnaCalibrate.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Steps are counted as one mode change, one reset and one calibration write per channel (3
        ' * NumChannels), plus 110 queries, 100 parsed responses, 110 more queries and 100 more
        ' parsed responses.
        Dim totalSteps As Integer = 3 * NumChannels + 110 + 100 + 110 + 100

        Dim steps As Integer = 0

        'Backup configuration
        Device.SendCommand("%CLMOD 321654987")
        ' Short pause so the backup command is handled before the channel modes are changed.
        System.Threading.Thread.Sleep(100)

        'Set each channel to Analog
        Dim i As Integer
        For i = 1 To NumChannels
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1
            Device.SendCommand("^AMOD " & i.ToString & " 1")
            worker.ReportProgress(100 * steps / totalSteps)
        Next

        Device.SendCommand("!d 0")
        System.Threading.Thread.Sleep(500)

        'Reset Calibration values
        For i = 1 To NumChannels
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1
            Device.SendCommand("^ZAIC " & i.ToString & " 0")
            worker.ReportProgress(100 * steps / totalSteps)
        Next
        System.Threading.Thread.Sleep(500)

        'Collect analog input values during 100 AI queries
        Device.PopAllCommandsAndClear("AI")
        ' Ten extra queries are sent beyond the 100 that are averaged, giving a margin for missing
        ' replies; any surplus responses are ignored.
        For i = 1 To 100 + 10
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1

            Device.SendCommand("?AI")
            System.Threading.Thread.Sleep(10)
            worker.ReportProgress(100 * steps / totalSteps)
        Next
        System.Threading.Thread.Sleep(500)

        Dim responses As String() = Device.PopAllCommandsAndClear("AI")
        ' The check passes only when the returned array has at least 101 entries; only the first
        ' 100 are parsed.
        If responses.Length - 1 < 100 Then
            Throw New Exception("Number of responses returned is " & responses.Length & ", but was expecting to receive 100.")
        End If

        'Calculate average AI
        Dim averageAis(NumChannels) As Double
        For i = 0 To NumChannels - 1
            averageAis(i) = 0
        Next

        Dim acceptableInput As Boolean = True
        For i = 0 To 99
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1
            ' Each response is split on ':' into one nullable integer per channel; a wrong channel
            ' count or a null value stops the whole calibration with an exception, which the
            ' completion handler reports as Abort.
            Dim parts As List(Of Integer?) = TreeHelper.SplitIntegerArgs(responses(i), ":")
            If parts.Count <> NumChannels Then
                Throw New Exception("Invalid response with " & parts.Count & " channels where expecting " & NumChannels & " channels.")
            End If
            For j = 0 To NumChannels - 1
                If Not parts(j).HasValue Then
                    Throw New Exception("Channel number " & j + 1 & "is disabled.")
                End If
                averageAis(j) += parts(j).Value
                ' A reading outside 2000 to 3000 inclusive does not stop the loop; all 100 samples
                ' are still summed, and the user is asked once afterwards.
                If parts(j).Value < 2000 OrElse parts(j).Value > 3000 Then
                    acceptableInput = False
                End If
            Next
            worker.ReportProgress(100 * steps / totalSteps)
        Next
        If Not acceptableInput Then
            ' The Yes/No dialog runs on the UI thread through ShowMessage; any answer other than
            ' Yes cancels the worker and marks e.Cancel so the run ends as cancelled.
            If MsgBoxResult.Yes <> ShowMessage("Some of inputs not in the range (2.0 to 3.0)." & vbNewLine & "Continue anyway?", vbYesNo Or vbCritical Or vbQuestion Or vbSystemModal) Then
                worker.CancelAsync()
                CheckCancellation(worker, e)
                Exit Sub
            End If
        End If

        'Calculate calibration step
        For i = 0 To NumChannels - 1
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1
            ' Dividing the sum by 100 gives the mean raw reading; a mean of zero is replaced by 1
            ' to avoid dividing by zero.
            Dim percentage As Double = averageAis(i) / 100
            If percentage = 0 Then
                percentage = 1
            End If
            ' The step scales the mean toward a target of 2500. Example: a mean of 2400 gives 2500
            ' / 2400 * 1000 - 1000 = 41.67, stored as 42; a mean of exactly 2500 gives 0.
            Dim calibrationStep As Integer = 2500 / percentage * 1000 - 1000
            Device.SendCommand("^ZAIC " & (i + 1).ToString() & " " & calibrationStep)
            worker.ReportProgress(100 * steps / totalSteps)
        Next

        Device.SendCommand("!d 1")
        System.Threading.Thread.Sleep(500)

        'As a convention, set virtual input to 0
        Device.SendCommand("^ZAIC " & (NumChannels + 1).ToString() & " 0")
        System.Threading.Thread.Sleep(100)

        'Collect analog and volts input values during 100 AI and V queries
        Device.PopAllCommandsAndClear("AI")
        ' Both queues are cleared so the AI and V response arrays below line up sample by sample.
        Device.PopAllCommandsAndClear("V")
        For i = 1 To 100 + 10
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1

            ' Each iteration asks for analog channel 1 and voltage channel 3 together, so
            ' aiResponses(i) and vResponses(i) come from the same moment.
            Device.SendCommand("?AI 1")
            Device.SendCommand("?V 3")
            System.Threading.Thread.Sleep(10)
            worker.ReportProgress(100 * steps / totalSteps)
        Next
        System.Threading.Thread.Sleep(500)

        Dim aiResponses As String() = Device.PopAllCommandsAndClear("AI")
        Dim vResponses As String() = Device.PopAllCommandsAndClear("V")
        ' As before, each array must hold at least 101 entries and only the first 100 are used.
        If aiResponses.Length - 1 < 100 Then
            Throw New Exception("Number of AI responses returned is " & aiResponses.Length & ", but was expecting to receive 100.")
        End If
        If vResponses.Length - 1 < 100 Then
            Throw New Exception("Number of V responses returned is " & vResponses.Length & ", but was expecting to receive 100.")
        End If

        'Calculate average AI
        Dim averageAi As Double = 0
        Dim averageVolt As Double = 0
        For i = 0 To 99
            If CheckCancellation(worker, e) Then
                Exit Sub
            End If
            steps = steps + 1
            Dim parts As List(Of Integer?) = TreeHelper.SplitIntegerArgs(aiResponses(i), ":")
            ' Both responses must carry exactly one non-null value; otherwise the run aborts with
            ' an exception.
            If parts.Count <> 1 Then
                Throw New Exception("Invalid AI response with " & parts.Count & " channels where expecting 1 channel.")
            End If
            If Not parts(0).HasValue Then
                Throw New Exception("?AI responded with null vlaue.")
            End If
            averageAi += parts(0).Value

            parts = TreeHelper.SplitIntegerArgs(vResponses(i), ":")
            If parts.Count <> 1 Then
                Throw New Exception("Invalid V response with " & parts.Count & " channels where expecting 1 value.")
            End If
            If Not parts(0).HasValue Then
                Throw New Exception("?V responded with null vlaue.")
            End If
            averageVolt += parts(0).Value
            worker.ReportProgress(100 * steps / totalSteps)
        Next

        'Calculate calibration step
        Dim aiPercentage As Double = averageAi / 100
        Dim voltsPercentage As Double = averageVolt / 100
        If voltsPercentage = 0 Then
            voltsPercentage = 1
        End If
        ' A mean analog reading below 4000 prompts the user; anything but Yes cancels the run
        ' before any calibration is written to the virtual input.
        If aiPercentage < 4000 Then
            If MsgBoxResult.Yes <> ShowMessage("Analog input is less than 4.0." & vbNewLine & "Continue anyway?", vbYesNo Or vbCritical Or vbQuestion Or vbSystemModal) Then
                worker.CancelAsync()
                CheckCancellation(worker, e)
                Exit Sub
            End If
        End If
        ' The step is the ratio of the mean reading to the mean voltage, scaled by 1000 and offset
        ' by 1000. Example: AI mean 4800 and V mean 4000 give 1.2 * 1000 - 1000 = 200.
        Dim AiCalibrationStep As Integer = aiPercentage / voltsPercentage * 1000 - 1000
        Device.SendCommand("^ZAIC " & NumChannels + 1 & " " & AiCalibrationStep)
        System.Threading.Thread.Sleep(200)

        'Save configuration
        Device.SendCommand("%CLSAV 0 321654987")
        System.Threading.Thread.Sleep(500)
    End Sub
#End Region

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Exit always closes the dialog with OK, whatever operations ran or failed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnaResetCalib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnaResetCalib.Click
        Dim dlgRes As DialogResult = PerformOperation("Resetting analog inputs calibration...", workerAnaResetCalib, Nothing)
        If dlgRes <> Windows.Forms.DialogResult.OK Then
            ReportProgressError("Error resetting analog input calibration.")
        End If
    End Sub

    Private Sub btnAnaCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnaCalibrate.Click
        Dim dlgRes As DialogResult = PerformOperation("Calibrating analog inputs...", workerAnaCalibrate, Nothing)
        If dlgRes <> Windows.Forms.DialogResult.OK Then
            ReportProgressError("Error Calibrating analog inputs.")
        End If
    End Sub

    Private Sub CalibrationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fails loading the form when Device was never assigned, before any command is sent.
        If Device Is Nothing Then
            Throw New ArgumentNullException("Device")
        End If
        Device.SendCommand("#")
    End Sub

    ''' <summary>
    ''' Stores the amp number, the power-command prefix and the control's RLoad and MaxPWM in fields
    ''' before starting the worker, because the worker is given no user state and reads these fields
    ''' directly.
    ''' </summary>
    Private Sub DoCalibration(ByVal index As Integer, ByVal command As String, ByVal amps As AmpsCalibCtrl)
        Me.ampsIndex = index
        Me.applyPowerCommand = command
        Me.rLoad = amps.RLoad
        Me.maxPWM = amps.MaxPWM

        Dim dlgRes As DialogResult = PerformOperation("Calibrating amps " & index & "...", workerAmpsCalib, Nothing)
        If dlgRes <> Windows.Forms.DialogResult.OK Then
            ReportProgressError("Error calibrating amps " & index & ".")
        End If
    End Sub

    Private Sub workerAmpsResetCalib_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerAmpsResetCalib.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' No cancellation is checked here; each amp's calibration is set to 1024 with a
        ' half-second pause. With numAmps = 4, progress goes 25, 50, 75, 100.
        For index As Integer = 1 To numAmps
            Device.SendCommand("^ZPAC " & index.ToString & " 1024")
            Thread.Sleep(500)
            worker.ReportProgress(index * 100.0 / numAmps)
        Next
    End Sub

    Private Sub workerAmpsCalib_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles workerAmpsCalib.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        Dim calibValues(25) As Double
        Dim stepsCompleted As Integer = 0
        ' 27 steps: one for resetting the amp's calibration to 1024, then one for each of the 25
        ' samples; the final ReportProgress(100) covers the rest.
        Dim totalSteps As Double = 27
        Dim parts As List(Of Integer?)


        Device.SendCommand("# C")

        ' Clears stale ZPAC replies so the single answer to the query below is the one parsed.
        Device.PopAllCommandsAndClear("ZPAC")
        Device.SendCommand("~ZPAC " & ampsIndex.ToString())
        Thread.Sleep(50)
        Dim zpacCommand As String() = Device.PopAllCommandsAndClear("ZPAC")
        ' Requires the returned array to have exactly two entries and parses the first as the
        ' current value, kept in oldZpac so it can be restored on failure or refusal.
        If zpacCommand.Length - 1 <> 1 Then
            Throw New Exception("Unable to obtain old ZPAC value. Aborting calibration.")
        End If
        parts = TreeHelper.SplitIntegerArgs(zpacCommand(0), ":")
        If parts.Count = 0 OrElse Not parts(0).HasValue Then
            Throw New Exception("Null 'ZPAC' command response. Aborting calibration.")
        End If
        Dim oldZpac As Integer = parts(0).Value

        ' The amp's calibration is set to 1024 during measurement, so the samples below are taken
        ' against that value.
        Device.SendCommand("^ZPAC " & ampsIndex.ToString() & " 1024")
        Thread.Sleep(500)
        stepsCompleted += 1
        worker.ReportProgress(100 * stepsCompleted / totalSteps)

        'Backup configuration
        Device.SendCommand("%clmod 321654987")

        'Perform calibration the first 25 analog readings after applying 100% output for 1 sec
        Dim amperageAvg As Double = 0
        Dim amperageMin As Double = Double.MaxValue
        Dim amperageMax As Double = Double.MinValue
        Device.PopAllCommandsAndClear("A")
        Device.PopAllCommandsAndClear("V")
        ' Power is applied twice with half-second pauses before sampling so the measured load has
        ' settled; it is re-sent on every sample.
        Device.SendCommand(applyPowerCommand & "1000")
        Thread.Sleep(500)             'Allow enough time to spin the motor
        Device.SendCommand(applyPowerCommand & "1000")
        Thread.Sleep(500)
        For index As Integer = 1 To 25
            Device.SendCommand(applyPowerCommand & "1000")
            Thread.Sleep(10)
            ' Each sample queries the amp channel and voltage channel 2, then waits 50 ms before
            ' collecting both replies.
            Device.SendCommand("?A " & ampsIndex)
            Thread.Sleep(10)
            Device.SendCommand("?V 2")
            Thread.Sleep(50)
            Dim resA As String() = Device.PopAllCommandsAndClear("A")
            Dim resV As String() = Device.PopAllCommandsAndClear("V")
            ' Every failure inside the loop follows the same order: turn power off, restore
            ' oldZpac, send %EELD, then throw, so the output is not left driven when the run
            ' aborts.
            If resA.Length - 1 <> 1 OrElse resV.Length - 1 <> 1 Then
                Device.SendCommand(applyPowerCommand & "0")
                Device.SendCommand("^ZPAC " & ampsIndex & " " & oldZpac)
                Thread.Sleep(10)
                Device.SendCommand("%EELD")
                Throw New Exception("Missing amps or volts response. Aborting calibration.")
            End If
            parts = TreeHelper.SplitIntegerArgs(resA(0), ":")
            If parts.Count = 0 OrElse Not parts(0).HasValue Then
                Device.SendCommand(applyPowerCommand & "0")
                Device.SendCommand("^ZPAC " & ampsIndex & " " & oldZpac)
                Thread.Sleep(10)
                Device.SendCommand("%EELD")
                Throw New Exception("Null 'A' command response. Aborting calibration.")
            End If
            ' Raw values are divided by 10 before use; a result under 10 for either amperage or
            ' voltage stops the run.
            Dim amperage As Double = parts(0).Value / 10
            parts = TreeHelper.SplitIntegerArgs(resV(0), ":")
            If parts.Count = 0 OrElse Not parts(0).HasValue Then
                Device.SendCommand(applyPowerCommand & "0")
                Device.SendCommand("^ZPAC " & ampsIndex & " " & oldZpac)
                Thread.Sleep(10)
                Device.SendCommand("%EELD")
                Throw New Exception("Null 'V' command response. Aborting calibration.")
            End If
            Dim volts As Double = parts(0).Value / 10
            If amperage < 10 OrElse volts < 10 Then
                Device.SendCommand(applyPowerCommand & "0")
                Device.SendCommand("^ZPAC " & ampsIndex & " " & oldZpac)
                Thread.Sleep(10)
                Device.SendCommand("%EELD")
                Throw New Exception("Mesured volts = " & Convert.ToInt32(volts).ToString & ". Mesured amperage = " & Convert.ToInt32(amperage).ToString & ". Aborting calibration.")
            End If
            ' Each sample's value is volts times the MaxPWM fraction, divided by amperage times
            ' RLoad, scaled by 1024. Example: 24.0 V, MaxPWM 100, 20.0 A, RLoad 1 gives 24 / 20 *
            ' 1024 = 1228.8.
            calibValues(index - 1) = (volts * (maxPWM / 100)) / (amperage * rLoad) * 1024
            ' The sum, minimum and maximum are taken over the 25 unsorted samples and shown to the
            ' user below.
            amperageAvg += calibValues(index - 1)
            If calibValues(index - 1) < amperageMin Then
                amperageMin = calibValues(index - 1)
            End If
            If calibValues(index - 1) > amperageMax Then
                amperageMax = calibValues(index - 1)
            End If
            Thread.Sleep(100)
            stepsCompleted += 1
            worker.ReportProgress(100 * stepsCompleted / totalSteps)
        Next

        ' The array has 26 slots while only 25 are filled by the loop; sorting puts the values in
        ' ascending order before elements 14 and 15 are read.
        Array.Sort(calibValues)

        ' Power is turned off before the user is asked, so the output stays off while the dialog
        ' is open.
        Device.SendCommand(applyPowerCommand & "0")

        If MsgBoxResult.Yes = ShowMessage("Old calibration value = " & oldZpac & ". Calibration value Min = " & Convert.ToInt32(amperageMin) & ", Max = " & Convert.ToInt32(amperageMax) & ", Average = " & Convert.ToInt32(amperageAvg / 25) & ". Yes to Save to Controller?", vbYesNo Or vbCritical Or vbQuestion Or vbSystemModal) Then
            ' On Yes, the mean of sorted elements 14 and 15 is written, the configuration is saved
            ' and %EELD is sent; on any other answer the old value read at the start is restored.
            Device.SendCommand("^ZPAC " & ampsIndex & " " & Convert.ToInt32((calibValues(15) + calibValues(14)) / 2))
            Thread.Sleep(200)
            'Save configuration
            Device.SendCommand("%CLSAV 1 321654987")
            Thread.Sleep(500)
            Device.SendCommand("%EELD")
        Else
            Device.SendCommand("^ZPAC " & ampsIndex & " " & oldZpac)
        End If

        ' Reported last so the bar reaches 100 whichever way the dialog was answered.
        worker.ReportProgress(100)
    End Sub

    Private Sub btnAmpsResetCalib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmpsResetCalib.Click
        Dim dlgRes As DialogResult = PerformOperation("Resetting amps calibration...", workerAmpsResetCalib, Nothing)
        If dlgRes <> Windows.Forms.DialogResult.OK Then
            ReportProgressError("Error resetting amps calibration.")
        End If
    End Sub

    Private Sub calAmps1_Calibrate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calAmps1.Calibrate
        ' The prefix is joined directly with the power level, e.g. "!G 1 " and "1000" give "!G 1
        ' 1000", so the trailing space is required.
        DoCalibration(1, "!G 1 ", calAmps1)
    End Sub
    Private Sub calAmps2_Calibrate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calAmps2.Calibrate
        DoCalibration(2, "!G 2 ", calAmps2)
    End Sub
    Private Sub calAmps3_Calibrate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calAmps3.Calibrate
        ' Amps 3 and 4 use different command prefixes from amps 1 and 2, but the same calibration
        ' sequence.
        DoCalibration(3, "!z ", calAmps3)
    End Sub
    Private Sub calAmps4_Calibrate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calAmps4.Calibrate
        DoCalibration(4, "!w ", calAmps4)
    End Sub
End Class
