' Measures the deviation between a motor's sensor angle and an angle built up from counter
' changes, then writes a scaled correction table back to the controller. The constructor charts
' averages passed in by the caller. A calculation worker clears the controller's correction
' entries, powers the motor and runs a state machine that fills the shared arr, num and sampled
' arrays. The apply worker then fills positions that were never sampled from their neighbours,
' writes each value to the controller, switches the motor off and sends a save command. Apply is
' enabled only after a calculation finishes without error or cancellation, because it reads the
' arrays and the channel that calculation leaves behind.
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.TreeHelpers
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports System.ComponentModel
Imports System.Text


Public Class LinearityCorrectionDialog

    Const ARR_SIZE As Integer = 512
    Const DIRLIMIT As Integer = 128

    Protected Property Device As RoboRunDevice

    Public Sub New(ByVal device As RoboRunDevice, ByVal srcChannel As Integer, ByVal srcArr As Integer(), ByVal srcNum As Integer(), ByVal srcSampled As Boolean())

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Device = device
        Me.ActiveControl = lineChart
        Ch = srcChannel
        arr = srcArr
        num = srcNum
        sampled = srcSampled

        lineChart.Series(0).Points.Clear()
        For index As Integer = 0 To ARR_SIZE Step 1
            ' Plots the average deviation per position, using 1 as the divisor when the count is
            ' zero; arr=30 and num=3 gives 10.
            lineChart.Series(0).Points.Add(New DataPoint(index, 1.0 * arr(index) / If(num(index) = 0 Or num(index) = 0, 1, num(index))))
        Next

    End Sub


#Region "Device communication"

    ''' <summary>
    ''' Sends a "?" query and returns the first integer of the reply, polling about 50 times at 20
    ''' ms before it throws.
    ''' </summary>
    Protected Function GetValue(command As String, Optional index As Integer = 1) As Integer

        ' Check connection
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("GetValue(_{0}, {1}) failed: Connection to controller is closed.", command, index))
        End If

        ' Clear all queued responses that are relevant for this command --> makes sure to catch its next response
        Device.PopAllCommandsAndClear(command)

        ' Send command
        Device.SendCommand("?" & command & " " & index)

        ' Wait for the response
        For attempts As Integer = 1 To 50
            Dim str As String = Device.PopLastCommandAndClear(command)

            ' Parse response
            Dim args As List(Of Integer?) = TreeHelper.SplitIntegerArgs(str, ":")
            If args.Count > 0 AndAlso args(0).HasValue Then
                Return args(0).Value
            End If

            Thread.Sleep(20)
        Next

        Throw New Exception(String.Format("GetValue(_{0}, {1}) failed: Timout occurrs before receiving response.", command, index))
    End Function

    ''' <summary>
    ''' Sends a "!" command and waits for a "+" acknowledgement, polling up to 500 times at 10 ms.
    ''' </summary>
    Protected Sub SetCommand(command As String, index As Integer, value As Integer)

        ' Check connection
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("SetCommand(_{0}, {1}, {2}) failed: Connection to controller is closed.", command, index, value))
        End If

        ' Clear incoming message buffer
        Device.PopAllCommandsAndClear(RoboRunDevice.PlusMinusResponse)

        ' Send command
        Device.SendCommand("!" & command & " " & index & " " & value)

        ' Wait for positive acknowledgement
        For attempts As Integer = 1 To 500
            Dim str As String = Device.PopLastCommandAndClear(RoboRunDevice.PlusMinusResponse)

            ' An empty string is taken as "no reply yet"; any other non-empty reply counts as a
            ' rejection and throws with that text.
            If str = "+" Then
                Exit Sub
            ElseIf str <> "" Then
                Throw New Exception(String.Format("SetCommand(_{0}, {1}, {2}) failed: Controller rejected the command -> '{3}'.", command, index, value, str))
            End If

            Thread.Sleep(10)
        Next

        Throw New Exception(String.Format("SetCommand(_{0}, {1}, {2}) failed: Timout occurrs before receiving response.", command, index, value))
    End Sub

    ''' <summary>
    ''' Same polling scheme as GetValue, but it reads a configuration value with the "~" prefix.
    ''' </summary>
    Protected Function GetConfig(command As String, Optional index As Integer = 1) As Integer

        ' Check connection
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("GetConfig(_{0}, {1}) failed: Connection to controller is closed.", command, index))
        End If

        ' Clear all queued responses that are relevant for this command --> makes sure to catch its next response
        Device.PopAllCommandsAndClear(command)

        ' Send command
        Device.SendCommand("~" & command & " " & index)

        ' Wait for the response
        For attempts As Integer = 1 To 50
            Dim str As String = Device.PopLastCommandAndClear(command)

            ' Parse response
            Dim args As List(Of Integer?) = TreeHelper.SplitIntegerArgs(str, ":")
            If args.Count > 0 AndAlso args(0).HasValue Then
                Return args(0).Value
            End If

            Thread.Sleep(20)
        Next

        Throw New Exception(String.Format("GetConfig(_{0}, {1}) failed: Timout occurrs before receiving response.", command, index))
    End Function

    ''' <summary>
    ''' Same acknowledgement scheme as SetCommand, but it writes a configuration value with the "^"
    ''' prefix and waits up to 50 polls of 20 ms.
    ''' </summary>
    Protected Sub SetConfig(command As String, index As Integer, value As Integer)

        ' Check connection
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("SetConfig(_{0}, {1}, {2}) failed: Connection to controller is closed.", command, index, value))
        End If

        ' Clear incoming message buffer
        Device.PopAllCommandsAndClear(RoboRunDevice.PlusMinusResponse)

        ' Send command
        Device.SendCommand("^" & command & " " & index & " " & value)

        ' Wait for positive acknowledgement
        For attempts As Integer = 1 To 50
            Dim str As String = Device.PopLastCommandAndClear(RoboRunDevice.PlusMinusResponse)

            If str = "+" Then
                Exit Sub
            ElseIf str <> "" Then
                Throw New Exception(String.Format("SetConfig(_{0}, {1}, {2}) failed: Controller rejected the command -> '{3}'.", command, index, value, str))
            End If

            Thread.Sleep(20)
        Next

        Throw New Exception(String.Format("SetConfig(_{0}, {1}, {2}) failed: Timout occurrs before receiving response.", command, index, value))
    End Sub

    ''' <summary>
    ''' Print is called from both background workers, so UI updates are marshalled to the form's
    ''' thread here.
    ''' </summary>
    Protected Sub InvokeIfRequired(action As Action)
        If Me.InvokeRequired Then
            Me.Invoke(action)
        Else
            action.Invoke()
        End If
    End Sub

    Protected Sub Print(ByVal ParamArray args() As Object)
        Dim text = New StringBuilder
        For Each s In args
            text.Append(s)
        Next
        ' These three replacements turn CRLF, a lone CR and a lone LF all into CRLF, so a trailing
        ' vbCr in a log row also ends the line.
        text = text.Replace(vbCrLf, vbLf)
        text = text.Replace(vbCr, vbLf)
        text = text.Replace(vbLf, vbCrLf)

        InvokeIfRequired(Sub()
                             txtLog.AppendText(text.ToString)
                             ' Moving the caret to the end keeps the newest output in view.
                             txtLog.Select(txtLog.TextLength, 0)
                         End Sub)
    End Sub

#End Region

#Region "Common functions"

    ''' <summary>
    ''' Setting e.Cancel makes RunWorkerCompleted report Cancelled instead of success.
    ''' </summary>
    Protected Function CheckCancellation(ByVal worker As BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        If worker.CancellationPending Then
            e.Cancel = True
            Return True
        End If
        Return False
    End Function

#End Region


#Region "Calculation"

    ''' <summary>
    ''' Per sensor position: arr sums the deviations, num counts samples and sampled marks positions
    ''' seen at least once.
    ''' </summary>
    Private arr(ARR_SIZE) As Integer
    Private num(ARR_SIZE) As Integer
    Private sampled(ARR_SIZE) As Boolean
    Private SensAngle As Integer
    Private Ch As Integer

    Private Sub calcWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles calcWorker.DoWork

        ' The channel passed to the constructor is overwritten, so calculation always works on
        ' channel 1.
        Ch = 0
        SensAngle = 0

        For index As Integer = 0 To ARR_SIZE - 1 Step 1
            arr(index) = 0
            num(index) = 0
            sampled(index) = False
        Next

        Ch = 1

        Dim count As Integer = 0
        Dim state As Integer = 1
        Dim direction As Integer = 0
        Dim prevSensAngle As Integer
        Dim DiffAngle As Integer
        Dim CalAngle As Integer
        Dim CalAngleBeforeMultiplication As Integer
        Dim DiffCount As Integer
        Dim CountAngle As Integer
        Dim prevCountAngle As Integer
        ' Scale ratio kept in thousandths, so SPOL=7 and BPOL=4 give 1750, meaning each counter
        ' step adds 1.75 units.
        Dim scale As Integer = GetConfig("SPOL", Ch) * 1000 / GetConfig("BPOL", Ch)
        prevSensAngle = GetValue("SNA", Ch) 'measure the angle at the start

        Print("Power" & vbTab & "State" & vbTab & "Dir" & vbTab & "i" & vbTab & "PrevSensAngle" & vbTab & "SensAngle" & vbTab & "CalAngle" & vbTab & "sampled(SensAngle)" & vbTab & "arr(SensAngle)" & vbTab & "num(SensAngle)", vbCrLf)
        For index As Integer = 0 To ARR_SIZE - 1 Step 1
            If CheckCancellation(sender, e) Then
                Exit Sub
            End If
            ' Entry index is (Ch - 1) * 512 + position, so channel 1 uses entries 0 to 511;
            ' zeroing them keeps an old correction out of the measurement.
            SetCommand("SCO", (Ch - 1) * ARR_SIZE + index, 0)
        Next

        count = 0
        Do
            If CheckCancellation(sender, e) Then
                Exit Sub
            End If
            ' Power is requested only while the reported P value is zero, so the command is resent
            ' if power drops.
            If GetValue("P", Ch) = 0 Then
                SetCommand("VPM", Ch, 1000) 'Begin loop but only after power is verified
            End If
            prevCountAngle = CountAngle 'calculate position change
            CountAngle = GetValue("SCA", Ch)
            ' Wraps the counter change into -256..256: going from 510 to 3 gives -507, and adding
            ' 512 makes it 5.
            DiffCount = CountAngle - prevCountAngle
            If DiffCount > 256 Then
                DiffCount -= ARR_SIZE
            ElseIf DiffCount < -256 Then
                DiffCount += ARR_SIZE
            End If
            CalAngleBeforeMultiplication += DiffCount * scale
            ' Accumulating in thousandths before dividing keeps fractional steps from being lost
            ' on each iteration.
            CalAngle = CalAngleBeforeMultiplication / 1000
            SensAngle = GetValue("SNA", Ch)

            ' State 1 sums wrapped sensor changes until they pass ±128, which fixes the direction
            ' as +1 or -1. A forward run waits in state 2 for the sensor to reach 256, and a
            ' backward run goes straight to state 3.
            If state = 1 Then
                DiffAngle = SensAngle - prevSensAngle 'determine direction
                If DiffAngle > 256 Then
                    DiffAngle -= ARR_SIZE
                ElseIf DiffAngle < -256 Then
                    DiffAngle += ARR_SIZE
                End If
                direction += DiffAngle
                If direction > DIRLIMIT Then
                    direction = 1
                    state = 2
                ElseIf direction < -DIRLIMIT Then
                    direction = -1
                    state = 3
                End If
            End If
            If state = 2 Then '        wait for count to roll over
                If SensAngle = 256 Then
                    state = 3
                End If
            End If
            ' At sensor position 0 the accumulated angle is zeroed, so both angles share a zero
            ' point. prevSensAngle becomes 511 for +1 or 1 for -1, so the state 4 check accepts
            ' position 0 in this same pass.
            If state = 3 Then '        distance correction for count point 0
                If SensAngle = 0 Then
                    CalAngleBeforeMultiplication = 0
                    CalAngle = 0
                    prevSensAngle = (ARR_SIZE - direction) Mod ARR_SIZE
                    state = 4
                End If
            End If
            If state = 4 Then
                ' A sample is taken only if the sensor stayed put or moved one or two steps in the
                ' run direction; larger jumps are skipped but still update prevSensAngle.
                If (SensAngle = (prevSensAngle + direction + ARR_SIZE) Mod ARR_SIZE Or SensAngle = (prevSensAngle + 2 * direction + ARR_SIZE) Mod ARR_SIZE) Or SensAngle = prevSensAngle Then
                    ' Deviation is wrapped into -256..256 so that comparing an angle near 511 with
                    ' one near 0 does not give a huge value.
                    Dim dev As Integer = CalAngle - SensAngle
                    If dev > 256 Then
                        dev -= ARR_SIZE
                    ElseIf dev < -256 Then
                        dev += ARR_SIZE
                    End If
                    arr(SensAngle) += dev
                    num(SensAngle) += 1
                    If Not sampled(SensAngle) Then
                        count += 1
                        sampled(SensAngle) = True
                    End If
                    ' Measurement ends once more than 500 distinct positions have been seen and
                    ' the sensor is back at 0.
                    If count > 500 And SensAngle = 0 Then
                        state = 5
                    End If
                End If
            End If
            Thread.Sleep(1)
            ' Each pass logs a tab-separated row matching the header printed before the loop; this
            ' reads P from the controller again.
            Print(GetValue("P", Ch), vbTab, state, vbTab, direction, vbTab, count, vbTab, _
                  prevSensAngle, vbTab, SensAngle, vbTab, CalAngle, vbTab, sampled(SensAngle), vbTab, arr(SensAngle), vbTab, num(SensAngle), vbCrLf)
            prevSensAngle = SensAngle
            If state = 5 Then
                Exit Sub
            End If
        Loop
    End Sub

    Private Sub calcWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles calcWorker.ProgressChanged
    End Sub

    Private Sub calcWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles calcWorker.RunWorkerCompleted
        btnCalculate.Text = "Calculate Correction..."
        btnCalculate.Enabled = True

        If e.Error IsNot Nothing Then
            Print("Calculation failed: ", vbCrLf, e.Error.Message, vbCrLf)
        ElseIf e.Cancelled Then
            Print("Calculation aborted by user.", vbCrLf)
        Else
            Print("Finished calculation.", vbCrLf)
            btnApply.Enabled = True

            ' Show data on chart
            lineChart.Series(0).Points.Clear()
            ' After a successful run the chart shows the summed deviations in arr, not the
            ' averages shown by the constructor.
            For index As Integer = 0 To ARR_SIZE Step 1
                lineChart.Series(0).Points.Add(New DataPoint(index, arr(index)))
            Next
        End If
    End Sub

#End Region
   
#Region "Applying"

    ''' <summary>
    ''' Runs over every position in ascending order and relies on the arr, num and sampled values
    ''' that calculation left.
    ''' </summary>
    Private Sub applyWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles applyWorker.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim const_multiplier As Integer = 32
        For index As Integer = 0 To ARR_SIZE - 1 Step 1
            If CheckCancellation(sender, e) Then
                Exit Sub
            End If
            ' Progress is the share of positions done, so position 256 reports 50.
            worker.ReportProgress(100 * index / ARR_SIZE)
            ' An unsampled position gets num = 1 and the mean of its neighbours' averages.
            ' Position 0 uses only position 1, and 511 uses only 510. Because the loop goes
            ' upward, a filled left neighbour already holds an average with num = 1, so gaps fill
            ' left to right. For example, a left average of 4 and a right neighbour with arr=12
            ' and num=2 give (4 + 6) / 2 = 5.
            If sampled(index) = False Then
                num(index) = 1
                If index = 0 Then
                    arr(0) = (arr(1) / Math.Max(num(1), 1))
                ElseIf index = 511 Then
                    arr(511) = arr(510) / num(510)
                Else
                    arr(index) = ((arr(index - 1) / num(index - 1) + arr(index + 1) / Math.Max(num(index + 1), 1)) / 2)
                End If

            End If
            ' The average is multiplied by 32 before sending; arr=12 and num=2 send 192.
            SetCommand("SCO", (Ch - 1) * ARR_SIZE + index, (const_multiplier * arr(index)) / num(index))
            Print(index, vbTab, sampled(index), vbTab, arr(index), vbTab, num(index), vbTab, const_multiplier * arr(index) / num(index), vbCr)
            System.Threading.Thread.Sleep(10)
        Next
        ' Motor power is turned off only after all 512 entries have been written and acknowledged.
        SetCommand("VPM", Ch, 0) 'turns off PM at the end
        System.Threading.Thread.Sleep(50)
        ' The save command is sent directly, without waiting for an acknowledgement, after a short
        ' pause.
        Device.SendCommand("%SWRIT 0") 'saves the array
    End Sub

    Private Sub applyWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles applyWorker.ProgressChanged
        ' Runs on the UI thread, so the progress bar can be set directly.
        barProgress.Value = e.ProgressPercentage
    End Sub

    Private Sub applyWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles applyWorker.RunWorkerCompleted
        btnApply.Text = "Apply Correction..."
        btnApply.Enabled = True
        btnCalculate.Enabled = True
        barProgress.Visible = False

        If e.Error IsNot Nothing Then
            MsgBox("Applying correction failed: " & vbCrLf & e.Error.Message & vbCrLf)
        ElseIf e.Cancelled Then
            MsgBox("Applying correction aborted by user.")
        Else
            ' The dialog closes only when applying succeeds; on error or cancel it stays open so
            ' the user can retry.
            Me.Close()
        End If
    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' The same button starts a calculation or, while one runs, requests cancellation; the worker
    ''' stops at its next CheckCancellation.
    ''' </summary>
    Private Sub btnCalculate_Click(sender As Object, e As EventArgs) Handles btnCalculate.Click
        If calcWorker.IsBusy Then
            btnCalculate.Enabled = False
            btnCalculate.Text = "Cancelling..."
            calcWorker.CancelAsync()
        Else
            lineChart.Series(0).Points.Clear()

            ' Apply stays disabled until a new calculation completes, so stale arrays are never
            ' written.
            btnApply.Enabled = False

            txtLog.Focus()
            txtLog.Clear()

            btnCalculate.Text = "Cancel Calculation..."
            Print("Calcuation started...", vbCrLf)
            calcWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Same start or cancel toggle as calculation; Calculate is disabled while applying because
    ''' both workers share the arrays and the channel.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        If applyWorker.IsBusy Then
            btnApply.Enabled = False
            btnApply.Text = "Cancelling..."
            applyWorker.CancelAsync()
            barProgress.Visible = False
        Else
            btnCalculate.Enabled = False

            txtLog.Focus()

            btnApply.Text = "Cancel Applying..."
            Print(vbCrLf, "Applying correction...", vbCrLf)
            barProgress.Value = 0
            barProgress.Visible = True
            applyWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Cancellation is only requested here; a running worker stops at its next check after the
        ' form has started closing.
        calcWorker.CancelAsync()
        applyWorker.CancelAsync()
        Me.Close()
    End Sub

#End Region

End Class
