' Runs a diagnostics panel that streams chart data from a connected device, sends raw commands
' typed by the user, drives a motor slider and performs a sensor linearity calibration. The
' constructor builds the capture list, UpdateChannel maps each capture to a device index, and
' UpdateQueries sends one combined query built by GetQueryString. Replies come back through
' HandleCommand, which buffers streamed rows under lockCache and passes them to the chart feeder
' in batches. Linearity correction is a state machine: the button starts it, HandleCommand moves
' it through a chain of configuration reads and then feeds streamed samples to
' LinearityCorrection, and a timer cancels it after five idle seconds. Queries, slider sends,
' timer updates and reply handling do nothing while IsActive is False.
Imports PrilaTro.ChartHelpers
Imports PrilaTro.TreeHelpers

Imports PrilaTro.DeviceHelpers
Imports System.Threading

Public Class DiagnosticsControl

#Region " Fields "

    ''' <summary>
    ''' Stored in each capture's Tag. Index is the capture's base index and Multiplier is the stride
    ''' added per channel; UpdateChannel combines them into the index the device is queried with.
    ''' </summary>
    Protected Class CaptureInfo
        Public Property Index As Integer
        Public Property Multiplier As Integer
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Number of angle bins in one sensor revolution. Angle differences are folded into the range
    ''' -256..256 by adding or subtracting this value, and the correction table holds this many
    ''' entries per channel.
    ''' </summary>
    Const ARR_SIZE As Integer = 512
    ''' <summary>
    ''' Net signed sensor movement that must build up before the direction of rotation is settled.
    ''' </summary>
    Const DIRLIMIT As Integer = 128

#End Region

#Region " Properties "
    ''' <summary>
    ''' The first four states after Idle step through configuration reads, and the last four handle
    ''' the sampling. HandleCommand tests the range STATE_GETDIR..STATE_GETDIF, so those four
    ''' members must stay contiguous and in this order.
    ''' </summary>
    Protected Enum LinearityState As Integer
        Idle
        CollectWindings
        CollectSPOL
        CollectBPOL
        CollectSNA
        STATE_GETDIR
        STATE_WFZERO1
        STATE_WFZERO2
        STATE_GETDIF

    End Enum
    Protected Property Captures As PowerBoardCaptureCollection
    Protected Property Device As RoboRunDevice
    Public Property IsActive As Boolean
    ''' <summary>
    ''' Updated on every linearity reply and send step; timerCheckLinearity cancels the run when
    ''' this is more than 5000 ms old.
    ''' </summary>
    Dim lastLinearityActivity As Date
    Dim currentLinearityState As LinearityState = LinearityState.Idle
    ''' <summary>
    ''' Channel fixed when correction starts, so a later radio button change does not redirect
    ''' commands for a run already in progress.
    ''' </summary>
    Dim currentChannel As Integer
#End Region


    ''' <summary>
    ''' Set by every SendCommand call, so the most recent sender decides whether unfiltered replies
    ''' are logged.
    ''' </summary>
    Dim enableLogging As Boolean
    Private swdValue As Integer
    Private spolValue As Integer
    Private bpolValue As Integer
    Private snaValue As Integer
    ''' <summary>
    ''' Set to 1000 * SPOL / |BPOL|, a fixed-point factor with three implied decimals applied to
    ''' calibration angle steps.
    ''' </summary>
    Dim AngleRatio As Integer
    Dim PrevSensAngle As Integer
    Dim currentIndex As Integer
    ''' <summary>
    ''' Used first as a running sum of sensor movement during STATE_GETDIR, then reduced to +1 or -1
    ''' for the rest of the run.
    ''' </summary>
    Dim Dir As Integer
    Dim SensAngle As Integer
    Dim SensDiff As Integer
    Dim CalAngle As Integer
    ''' <summary>
    ''' Calibration angle scaled by 1000 so that fractional AngleRatio steps accumulate without
    ''' being lost to rounding.
    ''' </summary>
    Dim CalAngle1000 As Integer
    Dim CalAngleStep As Integer
    Dim ECalAngle As Integer
    Dim PrevECalAngle As Integer
    ''' <summary>
    ''' Per-bin sums of (calibration angle - sensor angle), per-bin sample counts and per-bin
    ''' visited flags. They are allocated with indices 0..ARR_SIZE when sampling starts and passed
    ''' to LinearityCorrectionDialog.
    ''' </summary>
    Dim arr(), num() As Integer
    Dim sampled() As Boolean

    Public ReadOnly Property Feeder As ChartFeeder
        Get
            Return Me.diagFeeder
        End Get
    End Property

    ''' <summary>
    ''' The Tag assignments link each send button to its text box, which SendButton_Click reads
    ''' back.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.SendButton1.Tag = TxData1
        Me.SendButton2.Tag = TxData2
        Me.SendButton3.Tag = TxData3
        Me.diagFeeder.CustomDeltaX = 0.01
        Me.diagFeeder.ShowConfigButton(True)
        Me.diagFeeder.ConfigType = ChartConfigType.Plot


        Me.Captures = New PowerBoardCaptureCollection()

        ' Only when the machine name matches this value are three extra VAR captures added ahead
        ' of the standard list. This shifts the position of every other capture in the collection.
        If My.Computer.Name.Equals("IP700", StringComparison.CurrentCultureIgnoreCase) Then
            Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 0}, .Caption = "VAR 1", .QueryString = "VAR", .ChartMultiplier = 0.1, .TextBoxMultiplier = 0.1})
            Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 0}, .Caption = "VAR 2", .QueryString = "VAR", .ChartMultiplier = 1, .TextBoxMultiplier = 1})
            Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 3, .Multiplier = 0}, .Caption = "VAR 3", .QueryString = "VAR", .ChartMultiplier = 1, .TextBoxMultiplier = 1})
        End If
        ' Captures that share a QueryString differ by Index. For example, Sin and Cos both query
        ' ASI at indexes 1 and 2, and with Multiplier 2 channel 2 reads them at indexes 3 and 4.
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 2}, .Caption = "Sin", .QueryString = "ASI", .ChartMultiplier = 0.0244, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 2}, .Caption = "Cos", .QueryString = "ASI", .ChartMultiplier = 0.0244, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Electrical Angle", .QueryString = "ANG", .ChartMultiplier = 0.1, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Calibration Angle", .QueryString = "SCA", .ChartMultiplier = 0.1, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Sensor Angle", .QueryString = "SNA", .ChartMultiplier = 0.1, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Motor Power", .QueryString = "P", .ChartMultiplier = 0.1, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Motor Amps", .QueryString = "A", .ChartMultiplier = 0.1, .TextBoxMultiplier = 0.1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 2}, .Caption = "FOC Flux Amps", .QueryString = "MA", .ChartMultiplier = 0.1, .TextBoxMultiplier = 0.1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 2}, .Caption = "FOC Torque Amps", .QueryString = "MA", .ChartMultiplier = 0.1, .TextBoxMultiplier = 0.1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Hall Status", .QueryString = "HS", .ChartMultiplier = 10.0R, .TextBoxMultiplier = 1})
        ' The three Hall captures read the same HS value and pull out one bit each with ValueMask
        ' and ValueShift. Hall B uses mask 2 and shift 1, so a status of 6 gives 1.
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Hall A", .QueryString = "HS", .ValueMask = 1, .ValueShift = 0, .ChartMultiplier = 20, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Hall B", .QueryString = "HS", .ValueMask = 2, .ValueShift = 1, .ChartMultiplier = 20, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "Hall C", .QueryString = "HS", .ValueMask = 4, .ValueShift = 2, .ChartMultiplier = 20, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "FOC Angle Correction", .QueryString = "FC", .ChartMultiplier = 1, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 0}, .Caption = "Battery Volts", .QueryString = "V", .ChartMultiplier = 0.1, .TextBoxMultiplier = 0.1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 3}, .Caption = "Power Per Phase U", .QueryString = "PWR", .ChartMultiplier = 0.0873, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 3}, .Caption = "Power Per Phase V", .QueryString = "PWR", .ChartMultiplier = 0.0873, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 3, .Multiplier = 3}, .Caption = "Power Per Phase W", .QueryString = "PWR", .ChartMultiplier = 0.0873, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 3}, .Caption = "Sense U", .QueryString = "SNS", .ChartMultiplier = 0.0244, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 3}, .Caption = "Sense V", .QueryString = "SNS", .ChartMultiplier = 0.0244, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 3, .Multiplier = 3}, .Caption = "Sense W", .QueryString = "SNS", .ChartMultiplier = 0.0244, .TextBoxMultiplier = 1})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 3}, .Caption = "BEMF U", .QueryString = "BEM", .ChartMultiplier = 0.001, .TextBoxMultiplier = 0.001})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 2, .Multiplier = 3}, .Caption = "BEMF V", .QueryString = "BEM", .ChartMultiplier = 0.001, .TextBoxMultiplier = 0.001})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 3, .Multiplier = 3}, .Caption = "BEMF W", .QueryString = "BEM", .ChartMultiplier = 0.001, .TextBoxMultiplier = 0.001})
        Captures.Add(New PowerBoardCapture With {.Tag = New CaptureInfo With {.Index = 1, .Multiplier = 1}, .Caption = "BEMF Integrator", .QueryString = "BIN", .ChartMultiplier = 0.001, .TextBoxMultiplier = 1})

        Me.IsActive = False
        ' The slider starts muted, so SendSliderCommand sends nothing until the user clears the
        ' mute box.
        Me.chkR2S1Mute.Checked = True
    End Sub

    ''' <summary>
    ''' Handlers are attached here, not with Handles, so the initial UpdateChannel(1) and chart
    ''' setup run before any radio change can trigger a reload.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        AddHandler Me.radChannel1.CheckedChanged, AddressOf Me.radChannel_CheckedChanged
        AddHandler Me.radChannel2.CheckedChanged, AddressOf Me.radChannel_CheckedChanged
        Me.UpdateChannel(1)
        Me.diagFeeder.SetChart(Me.chartDevice)
        Me.diagFeeder.SetCaptures(Me.Captures)
        AddHandler Me.radSpeed1.CheckedChanged, AddressOf Me.radSpeed_CheckedChanged
        AddHandler Me.radSpeed2.CheckedChanged, AddressOf Me.radSpeed_CheckedChanged
        AddHandler Me.radSpeed5.CheckedChanged, AddressOf Me.radSpeed_CheckedChanged
    End Sub

    Public Sub SetDevice(roboDevice As RoboRunDevice)
        Me.Device = roboDevice
    End Sub

    ''' <summary>
    ''' Resets the chart to x = 0 and sets the time step to 0.01 times the selected speed, so speed
    ''' 5 gives 0.05 per sample. It then calls the ChartCleared handler directly, which empties the
    ''' buffers and sends the queries again.
    ''' </summary>
    Protected Sub ClearChart()
        Me.chartDevice.ClearAll()
        Me.chartDevice.LastX = 0.0R
        Me.diagFeeder.CustomDeltaX = 0.01 * Me.GetCurrentSpeed
        Me.diagFeeder.RestartTimer()
        Me.diagFeeder_ChartCleared(Me.diagFeeder, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Recomputes each capture's device index as Multiplier * (channel - 1) + Index. "Sense V"
    ''' (Index 2, Multiplier 3) on channel 2 gives 3 * 1 + 2 = 5, while captures with Multiplier 0
    ''' keep the same index on both channels. The chart is then cleared so that old and new channel
    ''' data are not mixed.
    ''' </summary>
    Public Sub UpdateChannel(channel As Integer)
        For Each cap As PowerBoardCapture In Me.Captures
            Dim info As CaptureInfo = CType(cap.Tag, CaptureInfo)
            cap.Index = info.Multiplier * (channel - 1) + info.Index
        Next
        Me.ClearChart()
    End Sub

    ''' <summary>
    ''' Every send through this method also switches logging of all replies on or off for the
    ''' replies that follow.
    ''' </summary>
    Protected Sub SendCommand(cmd As String, enableLog As Boolean)
        Me.enableLogging = enableLog
        Me.Device.SendCommand(cmd)
    End Sub

    Public Function GetCurrentChannel() As Integer
        If Me.radChannel1.Checked Then Return 1
        If Me.radChannel2.Checked Then Return 2
        ' Returns 0 when neither channel radio button is checked.
        Return 0
    End Function

    ''' <summary>
    ''' Any state other than speed 2 or 5 falls back to 1.
    ''' </summary>
    Public Function GetCurrentSpeed() As Integer
        If Me.radSpeed2.Checked Then Return 2
        If Me.radSpeed5.Checked Then Return 5
        Return 1
    End Function

    ''' <summary>
    ''' Builds one streaming request from the enabled chart channels. It is a fixed prefix, then
    ''' "?QUERY index_" for each enabled channel, then "# speed". With Sin and Motor Amps enabled on
    ''' channel 1 at speed 1, the tail is "?ASI 1_?A 1_# 1". SelectedIndecis is 1-based, hence the
    ''' -1 when looking up Captures.
    ''' </summary>
    Protected Function GetQueryString() As String
        If Me.diagFeeder.OnChannels.Count = 0 Then Return ""
        Dim result As String = "/""/="","":"""
        For Each key As Integer In Me.diagFeeder.OnChannels
            Dim capture As PowerBoardCapture = Me.diagFeeder.Captures(Me.diagFeeder.SelectedIndecis(key) - 1)
            result &= "?" & capture.QueryString & " " & capture.Index & "_"
        Next
        Return result & "# " & Me.GetCurrentSpeed
    End Function

    ''' <summary>
    ''' Sends "# C" first, waits 10 ms and refreshes so the UI catches up, then sends the new query
    ''' only if at least one chart channel is on. With no channels selected, streaming simply stays
    ''' stopped.
    ''' </summary>
    Friend Sub UpdateQueries()
        If Not Me.IsActive Then Exit Sub
        Me.SendCommand("# C", False)
        Thread.Sleep(10)
        Me.Refresh()
        Dim query As String = Me.GetQueryString
        If query <> "" Then
            Me.SendCommand(query, False)
            Me.LogViewer1.Append(query & vbCr)
        End If
    End Sub

    ''' <summary>
    ''' Finishes a successful linearity run: it stops streaming, returns to Idle and sends VPM 0 for
    ''' the channel, then opens the correction dialog modally with the gathered tables. Chart
    ''' queries resume only after the dialog closes.
    ''' </summary>
    Protected Sub ShowApplyCorrection()
        Me.SendCommand("# C", False)
        currentLinearityState = LinearityState.Idle
        Me.btnLinearityCorrection.Text = "Sensor Linearity Correction"


        Me.SetCommand("VPM", Me.currentChannel, 0)
        Dim dialog As LinearityCorrectionDialog = New LinearityCorrectionDialog(Me.Device, currentChannel, Me.arr, Me.num, Me.sampled)
        dialog.ShowDialog(Me)
        Me.btnResetLinearityCorrection.Enabled = True
        Me.UpdateQueries()

    End Sub

    ''' <summary>
    ''' Leaving setup mode this way changes only the local flag and button text; no command is sent
    ''' to the device.
    ''' </summary>
    Public Sub TabSelected()
        Me.CancelSetup(False)
    End Sub

    Protected Sub CancelSetup(issueCommand As Boolean)
        If issueCommand Then Me.SendCommand("%CLMOD 0", True)
        Me.isInSetup = False
        Me.btnTune.Text = "Motor/Sensor Setup"
    End Sub


#Region " Check Linearity "


    ''' <summary>
    ''' counter starts at -1, so the first streamed row gives 0 and is flushed to the chart at once;
    ''' after that, a flush happens every 100 rows.
    ''' </summary>
    Private isInSetup As Boolean = False
    Private counter As Integer = -1

    ''' <summary>
    ''' One list per enabled chart channel, holding the values for that channel in row order. A
    ''' missing value is stored as Nothing, so every column keeps the same length.
    ''' </summary>
    Private cache As New List(Of List(Of Integer?))
    ''' <summary>
    ''' Guards cache and logCache, which HandleCommand fills and the ChartCleared handler empties.
    ''' </summary>
    Private lockCache As New Object
    Private logCache As New System.Text.StringBuilder

    Private lastSliderSend As Date = Date.Now

    ''' <summary>
    ''' Handles one streamed sample (power, calibration angle, sensor angle). A zero power value
    ''' sends VPM 1000 again. The calibration angle is unwrapped into a signed step, for example
    ''' from 510 to 5 gives -505 + 512 = 7. With AngleRatio 750 and Dir 1 that adds 5250 to
    ''' CalAngle1000. The state checks below are separate Ifs, so one sample can pass through
    ''' several states in a single call.
    ''' </summary>
    Protected Sub LinearityCorrection(pValue As Integer, scaValue As Integer, snaValue As Integer)
        If pValue = 0 Then
            Me.SetCommand("VPM", Me.currentChannel, 1000)
        End If

        Me.PrevECalAngle = Me.ECalAngle
        Me.ECalAngle = scaValue
        Me.CalAngleStep = Me.ECalAngle - Me.PrevECalAngle
        If Me.CalAngleStep > ARR_SIZE \ 2 Then
            Me.CalAngleStep -= ARR_SIZE
        ElseIf Me.CalAngleStep < -ARR_SIZE \ 2 Then
            Me.CalAngleStep += ARR_SIZE
        End If
        ' While the direction is still being found, Dir holds a running sum here, but CalAngle1000
        ' is set to zero once the sensor reaches zero, so anything gathered before that point is
        ' discarded.
        Me.CalAngle1000 += Me.Dir * Me.CalAngleStep * Me.AngleRatio
        Me.CalAngle = (Me.CalAngle1000 / 1000) Mod ARR_SIZE
        Me.SensAngle = snaValue
        If Me.currentLinearityState = LinearityState.STATE_GETDIR Then  ''' READ Direction ##############################################################################
            ' Same ±256 unwrapping as the calibration step, so crossing from 511 to 0 counts as
            ' +1, not -511.
            Me.SensDiff = Me.SensAngle - Me.PrevSensAngle
            If Me.SensDiff > ARR_SIZE \ 2 Then
                Me.SensDiff -= ARR_SIZE
            ElseIf Me.SensDiff < -ARR_SIZE \ 2 Then
                Me.SensDiff += ARR_SIZE
            End If
            Me.Dir += Me.SensDiff
            ' A net movement beyond +128 bins means forward rotation and beyond -128 means
            ' reverse. Reverse skips the half-turn wait and goes straight to waiting for zero.
            If Me.Dir > Global.PrilaTro.DiagnosticsControl.DIRLIMIT Then
                Me.Dir = 1
                Me.currentLinearityState = LinearityState.STATE_WFZERO1
            ElseIf Me.Dir < -Global.PrilaTro.DiagnosticsControl.DIRLIMIT Then
                Me.Dir = -1
                Me.currentLinearityState = LinearityState.STATE_WFZERO2
            End If
        End If
        If Me.currentLinearityState = LinearityState.STATE_WFZERO1 Then ''' IF MOVING IN FWD DIRECTION, WAIT UNTIL SENSOR FINISHES THE CYCLE (GOES TO SENSORS ZERO POSITION (0 or 512))
            If Me.SensAngle = 256 Then
                Me.currentLinearityState = LinearityState.STATE_WFZERO2
            End If
        End If
        If Me.currentLinearityState = LinearityState.STATE_WFZERO2 Then ''' WAIT UNTIL SENSOR GETS TO ZERO POSITION
            If Me.SensAngle = 0 Then
                Me.CalAngle1000 = 0
                Me.CalAngle = 0
                Me.PrevSensAngle = 511  ''' PREVIOS SENSOR ANGLE MUST BE SET TO VALUE NOT CLOSE TO 0 TO AVOID CONFLICT WHEN SENSOR MOVES FROM 512 TO 0  
                Me.currentLinearityState = LinearityState.STATE_GETDIF
            End If
        End If
        If Me.currentLinearityState = LinearityState.STATE_GETDIF Then
            ' A sample is accepted only if the sensor stayed in place or moved 1 or 2 bins in the
            ' settled direction; larger jumps are skipped but still update PrevSensAngle. With Dir
            ' = 1 and PrevSensAngle 511, (511 + 1) Mod 512 = 0, so the zero sample that started
            ' this state is accepted in the same call.
            If Me.SensAngle = (Me.PrevSensAngle + Me.Dir) Mod ARR_SIZE Or Me.SensAngle = (Me.PrevSensAngle + 2 * Me.Dir) Mod ARR_SIZE Or Me.SensAngle = Me.PrevSensAngle Then
                Me.arr(Me.SensAngle) += (Me.CalAngle - Me.SensAngle)
                ' The running sum for the bin is folded back by one ARR_SIZE whenever it leaves
                ' -256..256.
                If Me.arr(Me.SensAngle) > ARR_SIZE \ 2 Then
                    Me.arr(Me.SensAngle) -= ARR_SIZE
                ElseIf Me.arr(Me.SensAngle) < -ARR_SIZE \ 2 Then
                    Me.arr(Me.SensAngle) += ARR_SIZE
                End If
                Me.num(Me.SensAngle) += 1
                If Not Me.sampled(Me.SensAngle) Then
                    Me.currentIndex += 1
                    Me.sampled(Me.SensAngle) = True
                End If
                ' Ends the run once more than 500 distinct bins have been visited and the sensor
                ' is back at zero, so the table covers almost the whole revolution.
                If Me.currentIndex > 500 And Me.SensAngle = 0 Then
                    Me.ShowApplyCorrection()
                End If
            End If
        End If ''' MAKE PREVIOUS SENSOR ANGLE AS CURRENT ONE
        Me.PrevSensAngle = Me.SensAngle
    End Sub

#End Region

    ''' <summary>
    ''' Processes one device reply and returns True when it was used as linearity handshake data or
    ''' streamed chart data. During setup, a reply containing BADJ, HSAT or "failed" in any case
    ''' ends setup mode without sending a cancel command.
    ''' </summary>
    Public Function HandleCommand(e As DeviceCommandEventArgs) As Boolean
        If Not Me.IsActive Then Return False
        If Me.isInSetup Then
            If (New String() {"BADJ", "HSAT", "failed"}).Any(Function(x) e.CommandText.IndexOf(x, StringComparison.InvariantCultureIgnoreCase) >= 0) Then
                Me.CancelSetup(False)
            End If
        End If
        ' When logging is off, only replies that look like assignments or start with %clmod, hall
        ' or please are logged. Streamed "/" rows are never logged here.
        If Me.enableLogging Then
            If Not e.CommandText.Equals("/") Then
                Me.LogViewer1.Append(e.Data & vbCr)
            End If
        Else
            Dim textData As String = e.Data
            If e.CommandText <> "/" Then
                If textData.Contains(" = ") OrElse textData.StartsWith("%clmod", StringComparison.CurrentCultureIgnoreCase) OrElse textData.StartsWith("hall", StringComparison.CurrentCultureIgnoreCase) _
                OrElse textData.StartsWith("please", StringComparison.CurrentCultureIgnoreCase) Then
                    Me.LogViewer1.Append(textData & vbCr)
                End If
            End If
        End If
        ' Configuration handshake: each numeric reply stores its value, refreshes the activity
        ' time, sends the next request and moves to the next state, in the order SWD, SPOL, BPOL,
        ' SNA. A non-numeric reply leaves the state unchanged and falls through.
        If Me.currentLinearityState = LinearityState.CollectWindings AndAlso e.CommandText.Equals("SWD", StringComparison.CurrentCultureIgnoreCase) Then
            If IsNumeric(e.CommandArguments) Then
                Me.lastLinearityActivity = Date.Now
                Me.swdValue = CInt(Val(e.CommandArguments))
                Me.Device.SendCommand("~SPOL " & Me.currentChannel)
                Me.currentLinearityState = LinearityState.CollectSPOL
                Return True
            End If
        ElseIf Me.currentLinearityState = LinearityState.CollectSPOL AndAlso e.CommandText.Equals("SPOL", StringComparison.CurrentCultureIgnoreCase) Then
            If IsNumeric(e.CommandArguments) Then
                Me.lastLinearityActivity = Date.Now
                Me.spolValue = CInt(Val(e.CommandArguments))
                Me.Device.SendCommand("~BPOL " & Me.currentChannel)
                Me.currentLinearityState = LinearityState.CollectBPOL
                Return True
            End If
        ElseIf Me.currentLinearityState = LinearityState.CollectBPOL AndAlso e.CommandText.Equals("BPOL", StringComparison.CurrentCultureIgnoreCase) Then
            If IsNumeric(e.CommandArguments) Then
                Me.lastLinearityActivity = Date.Now
                Me.bpolValue = CInt(Val(e.CommandArguments))
                Me.Device.SendCommand("?SNA " & Me.currentChannel)
                Me.currentLinearityState = LinearityState.CollectSNA
                Return True
            End If
        ElseIf Me.currentLinearityState = LinearityState.CollectSNA AndAlso e.CommandText.Equals("SNA", StringComparison.CurrentCultureIgnoreCase) Then

            If IsNumeric(e.CommandArguments) Then
                Me.lastLinearityActivity = Date.Now
                Me.snaValue = CInt(Val(e.CommandArguments))
                ' Rounded fixed-point ratio, for example SPOL 3 and BPOL -4 give 1000 * 3 / 4 =
                ' 750. The absolute value means the sign of BPOL does not affect it.
                Me.AngleRatio = CInt(1000 * Me.spolValue / Math.Abs(Me.bpolValue))
                Me.PrevSensAngle = Me.snaValue

                ' Clears the 512 SCO entries for this channel before sampling: channel 1 uses
                ' indexes 1..512 and channel 2 uses 513..1024. Each send refreshes the activity
                ' time so the clearing itself does not hit the timeout.
                For i As Integer = 1 To Global.PrilaTro.DiagnosticsControl.ARR_SIZE
                    Me.SetCommand("SCO", (Me.currentChannel - 1) * Global.PrilaTro.DiagnosticsControl.ARR_SIZE + i, 0)
                    Me.lastLinearityActivity = Date.Now
                    Thread.Sleep(1)
                Next
                Thread.Sleep(10)
                ' Starts streaming power, calibration angle and sensor angle under the /LIN
                ' prefix; HandleCommand sends those replies to LinearityCorrection below.
                SendCommand(String.Format("/""/LIN="","":""?P {0}_?SCA {1}_?SNA {2}_# ", Me.currentChannel, Me.currentChannel, Me.currentChannel) & GetCurrentSpeed, False)

                Me.currentIndex = 0
                Me.Dir = 0
                Me.SensAngle = 0
                Me.SensDiff = 0 ' read sens angle
                Me.CalAngle = 0
                Me.CalAngle1000 = 0
                Me.CalAngleStep = 0
                Me.ECalAngle = 0 ' start Cal Angle
                Me.PrevECalAngle = 0 ' start Cal Angle
                ReDim Me.arr(ARR_SIZE)
                ReDim Me.num(ARR_SIZE)
                ReDim Me.sampled(ARR_SIZE)

                Me.lastLinearityActivity = Date.Now
                Me.currentLinearityState = LinearityState.STATE_GETDIR
                Return True
            End If
        ElseIf Me.currentLinearityState >= LinearityState.STATE_GETDIR AndAlso Me.currentLinearityState <= LinearityState.STATE_GETDIF AndAlso e.CommandText.Equals("/LIN", StringComparison.CurrentCultureIgnoreCase) Then
            ' A row must contain exactly three integers. Otherwise it is rejected and the state
            ' machine does not advance.
            Dim args As List(Of Integer?) = TreeHelper.SplitIntegerArgs(e.CommandArguments, ":")
            If args.Count <> 3 OrElse Not args.All(Function(o) o.HasValue) Then
                Return False
            Else
                Me.LogViewer1.Append(e.Data & vbLf)
                Me.lastLinearityActivity = Date.Now
                Me.LinearityCorrection(args(0).Value, args(1).Value, args(2).Value)
            End If
        End If
        ' Streamed chart row: the values are split on ':' and one is appended to each enabled
        ' channel's column. A timestamped CSV line is also buffered for the feeder's log. The lock
        ' keeps ChartCleared from emptying the buffers partway through a row.
        If e.CommandText.Equals("/") Then
            Dim args As List(Of Integer?) = TreeHelper.SplitIntegerArgs(e.CommandArguments, ":")
            SyncLock Me.lockCache
                Me.logCache.AppendLine(DateTime.Now.ToString & "," & e.CommandArguments.Replace(":", ","))
                For i As Integer = 0 To Me.diagFeeder.OnChannels.Count - 1
                    Dim val As Integer? = Nothing
                    If i < args.Count Then val = args(i)
                    If i = Me.cache.Count Then Me.cache.Add(New List(Of Integer?))
                    Me.cache(i).Add(val)
                Next
                Me.counter = (Me.counter + 1) Mod 100
                If Me.counter = 0 Then
                    Me.diagFeeder.AddArray(0.001, Me.cache, Me.logCache)
                    Me.logCache.Clear()
                    Me.cache.Clear()
                End If
            End SyncLock
            Return True
        End If
        Return False
    End Function

#Region " Timers "

    ''' <summary>
    ''' Limits are applied only when enabling; disabling leaves the previous range in place.
    ''' </summary>
    Public Sub EnableSlider1(enabled As Boolean, Optional min As Integer = -1000, Optional max As Integer = 1000)

        If enabled Then
            trkR2S1.Minimum = min
            trkR2S1.Maximum = max
        End If
        btnR2S1MinusMinus.Enabled = enabled
        btnR2S1Minus.Enabled = enabled
        txtR2S1Value.Enabled = enabled
        chkR2S1Mute.Enabled = enabled
        trkR2S1.Enabled = enabled
        btnR2S1Plus.Enabled = enabled
        btnR2S1PlusPlus.Enabled = enabled
        btnR2S1Stop.Enabled = enabled
    End Sub


#End Region

#Region " Controls "

#Region " Sliders "

    ''' <summary>
    ''' Sends at most once per 10 ms and never while muted. Channel 1 sends "!M value" through
    ''' SendCommand, which also turns off reply logging; other channels send "!M 0 value" straight
    ''' to the device. With reset, the slider is first set to 0 without a send of its own.
    ''' </summary>
    Private Sub SendSliderCommand(Optional reset As Boolean = False)
        If reset Then Me.SetSliderValue(0, False)
        If Not Me.IsActive Then Exit Sub
        If (Date.Now - lastSliderSend).TotalMilliseconds > 10 AndAlso Not Me.chkR2S1Mute.Checked Then
            If Me.radChannel1.Checked Then
                Me.SendCommand("!M " & trkR2S1.Value.ToString, False)
            Else
                Me.Device.SendCommand("!M " & 0 & " " & trkR2S1.Value.ToString)
            End If
            Me.lastSliderSend = Date.Now
        End If
    End Sub

    Public Sub ResetSliders()
        Me.SendSliderCommand(True)
    End Sub

    ''' <summary>
    ''' Clamps to the track bar's range before assigning, because setting a value outside it would
    ''' throw; with range -1000..1000, 1200 becomes 1000.
    ''' </summary>
    Private Sub SetSliderValue(value As Integer, sendCommand As Boolean, Optional isJoin As Boolean = False)
        If value > trkR2S1.Maximum Then value = trkR2S1.Maximum
        If value < trkR2S1.Minimum Then value = trkR2S1.Minimum
        trkR2S1.Value = value
        txtR2S1Value.Text = value.ToString
        If sendCommand Then Me.SendSliderCommand()
    End Sub

    Private Sub btnR2S1MinusMinus_Click(sender As System.Object, e As System.EventArgs) Handles btnR2S1MinusMinus.Click
        ' The edge check only blocks presses when the slider is already at its limit; an overshoot
        ' such as 990 + 100 is clamped in SetSliderValue.
        If trkR2S1.Value > trkR2S1.Minimum Then
            Me.SetSliderValue(trkR2S1.Value - trkR2S1.LargeChange, True)
        End If
    End Sub

    Private Sub btnR2S1Minus_Click(sender As System.Object, e As System.EventArgs) Handles btnR2S1Minus.Click
        If trkR2S1.Value > trkR2S1.Minimum Then
            Me.SetSliderValue(trkR2S1.Value - trkR2S1.SmallChange, True)
        End If
    End Sub

    Private Sub btnR2S1PlusPlus_Click(sender As System.Object, e As System.EventArgs) Handles btnR2S1PlusPlus.Click
        If trkR2S1.Value < trkR2S1.Maximum Then
            Me.SetSliderValue(trkR2S1.Value + trkR2S1.LargeChange, True)
        End If
    End Sub

    Private Sub btnR2S1Plus_Click(sender As System.Object, e As System.EventArgs) Handles btnR2S1Plus.Click
        If trkR2S1.Value < trkR2S1.Maximum Then
            Me.SetSliderValue(trkR2S1.Value + trkR2S1.SmallChange, True)
        End If
    End Sub

    Private Sub btnR2S1Stop_Click(sender As System.Object, e As System.EventArgs) Handles btnR2S1Stop.Click
        Me.SetSliderValue(0, True)
    End Sub

    Private Sub trkR2S1_Scroll(sender As System.Object, e As System.EventArgs) Handles trkR2S1.Scroll
        Me.SetSliderValue(trkR2S1.Value, True)
    End Sub

    ''' <summary>
    ''' Text that is not an integer is replaced with the current slider value, so the box and the
    ''' slider stay in agreement.
    ''' </summary>
    Private Sub txtR2S1ValueUpdate()
        Dim val As Integer
        If Integer.TryParse(Me.txtR2S1Value.Text, val) Then
            Me.SetSliderValue(val, True)
        Else
            Me.txtR2S1Value.Text = Me.trkR2S1.Value.ToString
        End If
    End Sub

    Private Sub txtR2S1Value_Enter(sender As Object, e As EventArgs) Handles txtR2S1Value.Enter
        Me.txtR2S1Value.SelectAll()
    End Sub

    Private Sub txtR2S1Value_Leave(sender As Object, e As EventArgs) Handles txtR2S1Value.Leave
        Me.txtR2S1ValueUpdate()
    End Sub

    Private Sub txtR2S1Value_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtR2S1Value.KeyPress
        If e.KeyChar = vbCr Then
            Me.txtR2S1ValueUpdate()
            Me.txtR2S1Value.SelectAll()
            e.Handled = True
        End If
    End Sub

#End Region

#Region " Timers "
    ''' <summary>
    ''' Used for both channel and speed radios; UpdateChannel reloads indexes, time step and queries
    ''' together.
    ''' </summary>
    Private Sub radChannel_CheckedChanged(sender As Object, e As EventArgs)
        Me.UpdateChannel(Me.GetCurrentChannel)
    End Sub
    Private Sub radSpeed_CheckedChanged(sender As Object, e As EventArgs)
        Me.UpdateChannel(Me.GetCurrentChannel)
    End Sub
#End Region

    ''' <summary>
    ''' Called both by the feeder event and directly from ClearChart, so emptying the buffers and
    ''' sending the queries again happen on every clear.
    ''' </summary>
    Private Sub diagFeeder_ChartCleared(sender As Object, e As EventArgs) Handles diagFeeder.ChartCleared
        SyncLock Me.lockCache
            Me.cache.Clear()
            Me.logCache.Clear()
        End SyncLock
        Me.UpdateQueries()

        ' XSpan is set only after the chart has a window handle.
        If Me.chartDevice IsNot Nothing AndAlso Me.chartDevice.IsHandleCreated Then
            Me.chartDevice.XSpan = 10
        End If
    End Sub

    Private Sub timerUpdate_Tick(sender As System.Object, e As System.EventArgs) Handles timerUpdate.Tick
        If Not Me.IsActive Then Exit Sub
        Me.diagFeeder.UpdateTimer()
    End Sub

#End Region

    ''' <summary>
    ''' Enters setup by sending "%CLMOD" with channel + 1, so channel 1 sends "%CLMOD 2". Pressing
    ''' again sends "%CLMOD 0" and leaves setup.
    ''' </summary>
    Private Sub btnTune_Click(sender As System.Object, e As System.EventArgs) Handles btnTune.Click
        If Me.isInSetup Then
            Me.CancelSetup(True)
        Else
            Me.SendCommand("%CLMOD " & Me.GetCurrentChannel + 1, True)
            Me.isInSetup = True
            Me.btnTune.Text = "Cancel Motor/Sensor Setup"
        End If
    End Sub



#Region " Set Commands "

    ''' <summary>
    ''' Blocks the calling thread: it drops any queued replies for the command, sends "?command
    ''' index" and polls up to 50 times at 20 ms intervals, about one second in all. It returns the
    ''' first integer of the colon-separated reply and throws if there is no port or no reply.
    ''' </summary>
    Protected Function GetValue(command As String, Optional index As Integer = 1) As Integer
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("GetValue(_{0}, {1}) failed: Connection to controller is closed.", command, index))
        End If
        Device.PopAllCommandsAndClear(command)
        Device.SendCommand("?" & command & " " & index)
        For i As Integer = 1 To 50
            Dim diag As String = Device.PopLastCommandAndClear(command)
            Dim values As List(Of Integer?) = TreeHelper.SplitIntegerArgs(diag, ":")
            If values.Count > 0 AndAlso values(0).HasValue Then
                Return values(0).Value
            Else
                Thread.Sleep(20)
            End If
        Next
        Throw New Exception(String.Format("GetValue(_{0}, {1}) failed: Timout occurrs before receiving response.", command, index))
    End Function

    ''' <summary>
    ''' Same polling and timeout as GetValue, but the request uses the "~" prefix.
    ''' </summary>
    Protected Function GetConfig(command As String, Optional index As Integer = 1) As Integer
        If Device Is Nothing OrElse Device.CurrentPort Is Nothing Then
            Throw New Exception(String.Format("GetConfig(_{0}, {1}) failed: Connection to controller is closed.", command, index))
        End If
        Device.PopAllCommandsAndClear(command)
        Device.SendCommand("~" & command & " " & index)
        For i As Integer = 1 To 50
            Dim diag As String = Device.PopLastCommandAndClear(command)
            Dim values As List(Of Integer?) = TreeHelper.SplitIntegerArgs(diag, ":")
            If values.Count > 0 AndAlso values(0).HasValue Then
                Return values(0).Value
            Else
                Thread.Sleep(20)
            End If
        Next
        Throw New Exception(String.Format("GetConfig(_{0}, {1}) failed: Timout occurrs before receiving response.", command, index))
    End Function

    Protected Sub SetCommand(command As String, index As Integer, value As Integer)
        Me.Device.SendCommand("!" & command & " " & index & " " & value)
    End Sub



#End Region

#Region " Sensor Linearity "

    ''' <summary>
    ''' Shares its steps with ShowApplyCorrection except that no dialog is shown, so an aborted or
    ''' timed-out run still sends VPM 0 and resumes chart queries.
    ''' </summary>
    Private Sub CancelLinearity()
        Me.SendCommand("# C", False)
        currentLinearityState = LinearityState.Idle
        Me.btnLinearityCorrection.Text = "Sensor Linearity Correction"
        Me.SetCommand("VPM", Me.currentChannel, 0)
        Me.btnResetLinearityCorrection.Enabled = True
        Me.UpdateQueries()
    End Sub

    Private Sub btnLinearityCorrection_Click(sender As System.Object, e As System.EventArgs) Handles btnLinearityCorrection.Click
        If Me.Device.CurrentPort Is Nothing Then
            Return
        End If

        ' Starting a run locks in the channel, stops streaming and sends the first configuration
        ' read; HandleCommand drives every step after that. Any press outside Idle aborts the run.
        If currentLinearityState = LinearityState.Idle Then
            Me.btnResetLinearityCorrection.Enabled = False
            Me.SendCommand("# C", False)
            Me.LogViewer1.Append("Sensor linearity correction started..." & vbCr)
            Me.btnLinearityCorrection.Text = "Cancel Correction"
            currentChannel = Me.GetCurrentChannel
            Me.lastLinearityActivity = Date.Now
            currentLinearityState = LinearityState.CollectWindings
            Me.Device.SendCommand("~SWD " & currentChannel)
        Else
            Me.LogViewer1.Append("Sensor linearity aborted by user." & vbCr)
            Me.CancelLinearity()
        End If
    End Sub

    ''' <summary>
    ''' Any run in progress is cancelled first so its streamed samples cannot mix with the reset.
    ''' The current channel's 512 SCO entries are then zeroed, using the same index layout as the
    ''' clearing step at the start of a run, before %SWRIT 0 is sent.
    ''' </summary>
    Private Sub btnResetLinearityCorrection_Click(sender As System.Object, e As System.EventArgs) Handles btnResetLinearityCorrection.Click
        If Me.Device.CurrentPort Is Nothing Then
            Return
        End If

        'Cancel the current correction if possible
        If currentLinearityState <> LinearityState.Idle Then
            Me.CancelLinearity()
        End If
        Me.LogViewer1.Append("Reset linearity correction...")
        Me.LogViewer1.Refresh()
        currentChannel = Me.GetCurrentChannel
        For i As Integer = 1 To Global.PrilaTro.DiagnosticsControl.ARR_SIZE
            Me.SetCommand("SCO", (Me.currentChannel - 1) * Global.PrilaTro.DiagnosticsControl.ARR_SIZE + i, 0)
            Thread.Sleep(1)
        Next
        Me.Device.SendCommand("%SWRIT 0")

        Me.LogViewer1.Append("done." & vbCr)
    End Sub

#End Region

#Region " MotorCommands "

    ''' <summary>
    ''' Sends the slider value again on each tick, so a held value keeps reaching the device; the
    ''' rate limit and mute still apply.
    ''' </summary>
    Private Sub timerMotorCommand_Tick(sender As System.Object, e As System.EventArgs) Handles timerMotorCommand.Tick
        Me.SendSliderCommand()
    End Sub

#End Region

    ''' <summary>
    ''' Each button finds its text box through the Tag set in the constructor. Commands typed here
    ''' turn on logging of all replies.
    ''' </summary>
    Private Sub SendButton_Click(sender As System.Object, e As System.EventArgs) Handles SendButton3.Click, SendButton2.Click, SendButton1.Click
        Dim button As Button = CType(sender, Button)
        If button Is Nothing Then Exit Sub
        Dim control As TextBox = CType(button.Tag, TextBox)
        If control Is Nothing Then Exit Sub
        If (control.Text.Trim <> "") Then Me.SendCommand(control.Text.Trim, True)
        control.SelectAll()
        control.Focus()
    End Sub

    Private Sub TxData_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxData3.KeyPress, TxData2.KeyPress, TxData1.KeyPress
        If e.KeyChar = vbCr Then
            Dim control As TextBox = CType(sender, TextBox)
            If control Is Nothing Then Exit Sub
            If (control.Text.Trim <> "") Then Me.SendCommand(control.Text.Trim, True)
            control.SelectAll()
            control.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends "#" with logging on, then UpdateQueries sends "# C" and rebuilds the chart query.
    ''' </summary>
    Private Sub StopButton_Click(sender As System.Object, e As System.EventArgs) Handles StopButton.Click
        Me.SendCommand("#", True)
        Me.UpdateQueries()
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        TxData1.Clear()
        TxData2.Clear()
        TxData3.Clear()
        TxData1.Focus()
    End Sub

    ''' <summary>
    ''' Any state other than Idle that has seen no activity for 5000 ms is cancelled. The state is
    ''' saved before CancelLinearity resets it to Idle, so the message names the step that stalled.
    ''' </summary>
    Private Sub timerCheckLinearity_Tick(sender As System.Object, e As System.EventArgs) Handles timerCheckLinearity.Tick
        If currentLinearityState = LinearityState.Idle Then
            Return
        End If
        If DateTime.Now.Subtract(Me.lastLinearityActivity) > TimeSpan.FromMilliseconds(5000) Then
            Dim state As LinearityState = Me.currentLinearityState
            CancelLinearity()
            Me.LogViewer1.Append(String.Format("Timeout occurred during sensor linearity correction: {0}.", state) & vbCr)
            MsgBox(String.Format("Timeout occurred during sensor linearity correction: {0}.", state))
        End If
    End Sub

End Class
