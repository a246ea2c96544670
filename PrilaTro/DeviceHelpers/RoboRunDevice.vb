' Finds a controller on a serial or TCP port, keeps the connection open and turns its incoming
' text into command events, all from a BackgroundWorker loop. Connect starts the worker. Its loop
' either probes candidate ports with a discovery handshake (CheckPort), or, once a port is held,
' keeps sending the discovery string as a heartbeat and reading data (CheckAllPorts, WaitForCheck,
' ReadData). Everything found on the worker thread reaches the caller through ReportProgress.
' There worker_ProgressChanged raises the public events and caches command arguments per key in
' StoredCommands for the Pop methods. Port reads and writes share one lock, and SetPort and
' Disconnect cancel the loop before the port changes.
Imports System.ComponentModel
Imports System.Threading
Imports PrilaTro.TreeDesigner
Imports Evrelio.Controllers

Namespace DeviceHelpers
''' <summary>
''' A Component so it can sit on a form; the DesignMode checks in Connect and DoWork keep the port
''' loop from running in the designer.
''' </summary>
Public Class RoboRunDevice
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' Shared by every instance: CheckForCommand splits incoming text on this string, so changing
    ''' it changes the framing for all devices at once.
    ''' </summary>
    Public Shared CommandDelimiter As String = vbCr
    ''' <summary>
    ''' Key under which StoreCommand files the bare HLD, + and - replies, so
    ''' PopLastCommandAndClear(PlusMinusResponse) returns the latest of them.
    ''' </summary>
    Public Shared PlusMinusResponse As String = "+/-"

    ''' <summary>
    ''' Cap for each command list in StoreCommand: the oldest entry is dropped only once Count
    ''' exceeds this, so a list settles at 1001 entries.
    ''' </summary>
    Private ReadOnly MaximumCommands As Integer = 1000
    Private _commandBuffer As String = ""
    ''' <summary>
    ''' Set by SetPort for a pinned non-TCP port; it skips the handshake in CheckPort and, through
    ''' SuspendDiscovery, the heartbeat and timeout in ReadData.
    ''' </summary>
    Private StopDiscovery As Boolean
    Private _suspendDiscovery As Boolean = False
    Private Property CommandBuffer() As String
        Get
            Return _commandBuffer
        End Get
        Set(ByVal value As String)
            _commandBuffer = value
        End Set
    End Property

    Private lkStoredCommands As New Object
    ''' <summary>
    ''' Maps a command key to the arguments received for it, oldest first; the store, pop and clear
    ''' paths lock lkStoredCommands.
    ''' </summary>
    Private StoredCommands As New Dictionary(Of String, LinkedList(Of String))

    ''' <summary>
    ''' Reads True while StopDiscovery is set even if the setter was given False, so the reset in
    ''' Connect cannot re-enable discovery on a pinned serial port.
    ''' </summary>
    Public Property SuspendDiscovery() As Boolean
        Get
            Return _suspendDiscovery OrElse StopDiscovery
        End Get
        Set(ByVal value As Boolean)
            _suspendDiscovery = value
        End Set
    End Property

    Public Event DevicePlugged As DevicePluggedHandler
    Public Event DeviceUnPlugged As DeviceUnPluggedHandler
    Public Event DeviceDataRead As DeviceDataReceivedHandler
    Public Event DeviceComChecked As DeviceComCheckedHandler
    Public Event DeviceCheckStart As DeviceCheckStartHandler
    Public Event DeviceCommand As DeviceCommandHandler

    ''' <summary>
    ''' Milliseconds CheckPort waits for the handshake reply on a serial port; TCP ports use 200
    ''' instead.
    ''' </summary>
    Private ReadOnly iReadDelay As Integer = 20
    ''' <summary>
    ''' Milliseconds ReadData allows after the first discovery send for a reply before it closes the
    ''' port and reports DeviceUnPlugged.
    ''' </summary>
    Private ReadOnly iRespondDelay As Integer = 2000

    ''' <summary>
    ''' One lock object is shared by EstablishTime and Established.
    ''' </summary>
    Private _establishTimeLock As Object = New Object
    ''' <summary>
    ''' When the outstanding discovery string was first sent; resends do not move it, so the timeout
    ''' counts from the first send.
    ''' </summary>
    Private _establishTime As Date = Now

    ''' <summary>
    ''' True while a discovery string has been sent and its reply not yet seen.
    ''' </summary>
    Private _established As Boolean = False

    Private _writeLock As New Object

    ''' <summary>
    ''' Milliseconds between heartbeat resends, and the length of one WaitForCheck pass.
    ''' </summary>
    Private _checkInterval As Integer = 250
    Private _checkIntervalLock As New Object

    ''' <summary>
    ''' Milliseconds between reads inside WaitForCheck.
    ''' </summary>
    Private _readInterval As Integer = 100
    Private _readIntervalLock As New Object

    Private Property EstablishTime() As Date
        Get
            SyncLock _establishTimeLock
                Return _establishTime
            End SyncLock
        End Get
        Set(ByVal value As Date)
            SyncLock _establishTimeLock
                _establishTime = value
            End SyncLock
        End Set
    End Property

    Private Property Established() As Boolean
        Get
            SyncLock _establishTimeLock
                Return _established
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _establishTimeLock
                _established = value
            End SyncLock
        End Set
    End Property

    Public Property CheckInterval() As Integer
        Get
            SyncLock _checkIntervalLock
                Return _checkInterval
            End SyncLock
        End Get
        Set(ByVal value As Integer)
            SyncLock _checkIntervalLock
                _checkInterval = value
            End SyncLock
        End Set
    End Property

    Public Property ReadInterval() As Integer
        Get
            SyncLock _readIntervalLock
                Return _readInterval
            End SyncLock
        End Get
        Set(ByVal value As Integer)
            SyncLock _readIntervalLock
                _readInterval = value
            End SyncLock
        End Set
    End Property

    Private _currentPortLock As New Object
    Private _currentPort As ControllerConnection = Nothing
    Public Property CurrentPort() As ControllerConnection
        Get
            SyncLock _currentPortLock
                Try
                    ' Reading IsOpen throws when _currentPort is Nothing; the catch turns that, or
                    ' any other exception from IsOpen, into a Nothing result, so callers only test
                    ' for Nothing.
                    Dim isOpen = _currentPort.IsOpen
                    Return _currentPort
                Catch
                    Return Nothing
                End Try

            End SyncLock
        End Get
        Private Set(ByVal value As ControllerConnection)
            SyncLock _currentPortLock
                _currentPort = value
            End SyncLock
        End Set
    End Property

    ' Cancellable from the start, so Disconnect and SetPort may run before the first Connect.
    Private WithEvents worker As New BackgroundWorker With {.WorkerSupportsCancellation = True}

    ''' <summary>
    ''' Restarts the worker. It asks any running loop to stop and waits about half a second (ten 50
    ''' ms polls) while pumping messages. DoEvents lets the worker's completion, posted back to this
    ''' thread, be processed so IsBusy can turn false. If the worker is still busy, a dialog keeps
    ''' waiting.
    ''' </summary>
    Public Sub Connect()
        If DesignMode Then Exit Sub
        ' Clears only the caller-side suspension; StopDiscovery from SetPort still holds.
        SuspendDiscovery = False
        worker.WorkerReportsProgress = True
        worker.WorkerSupportsCancellation = True
        worker.CancelAsync()
        For i = 1 To 10
            If worker.IsBusy = False Then Exit For
            Thread.Sleep(50)
            Application.DoEvents()
        Next
        If worker.IsBusy Then
            Dim pd As New ProcessingDialog(False, True)
            AddHandler pd.TaskPerforming, Sub(t As BackgroundTask, e As DoWorkEventArgs)
                                              Do While worker.IsBusy
                                                  If t.CancellationPending Then Return
                                                  Thread.Sleep(100)
                                              Loop
                                          End Sub
            Dim result = pd.PerformTask(Nothing, Nothing, "Waiting for previous port to release...", "Connect to Controller")
            ' Anything but OK means the wait was abandoned; RunWorkerAsync would throw while the
            ' worker is still busy.
            If result <> System.Windows.Forms.DialogResult.OK Then Return
        End If
        Application.DoEvents()
        worker.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on a pool thread; SearchForDevice returns only once cancellation is requested, and
    ''' e.Cancel then marks the run as cancelled.
    ''' </summary>
    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles worker.DoWork
        If DesignMode Then Return
        ' Shadows the field with the sender, which is the same worker.
        Dim worker = DirectCast(sender, BackgroundWorker)

        Call SearchForDevice()

        If worker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Runs through the context captured when the worker started (the UI thread when Connect is
    ''' called from a form), so the public events fire there and not on the polling thread.
    ''' </summary>
    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        Select Case CType(e.ProgressPercentage, DeviceEvents)
            Case DeviceEvents.DevicePlugged
                ' A new or lost connection empties the command cache so replies from an earlier
                ' port cannot be popped.
                SyncLock lkStoredCommands
                    StoredCommands.Clear()
                End SyncLock
                SuspendDiscovery = False
                RaiseEvent DevicePlugged(Me, CType(e.UserState, DeviceEventArgs))
            Case DeviceEvents.DeviceUnPlugged
                SyncLock lkStoredCommands
                    StoredCommands.Clear()
                End SyncLock
                SuspendDiscovery = False
                RaiseEvent DeviceUnPlugged(Me, CType(e.UserState, DeviceEventArgs))
            Case DeviceEvents.DeviceDataRecieved
                RaiseEvent DeviceDataRead(Me, CType(e.UserState, DeviceDataReceivedEventArgs))
            Case DeviceEvents.DeviceCheckStart
                RaiseEvent DeviceCheckStart(Me, CType(e.UserState, EventArgs))
            Case DeviceEvents.DeviceComChecked
                RaiseEvent DeviceComChecked(Me, CType(e.UserState, DeviceComCheckedEventArgs))
            Case DeviceEvents.DeviceCommand
                ' The argument is cached before handlers run so they can pop it; a handler that
                ' sets RemoveFromCache takes back just that node.
                Dim args = CType(e.UserState, DeviceCommandEventArgs)
                Dim node = StoreCommand(args)
                RaiseEvent DeviceCommand(Me, args)
                If args.RemoveFromCache AndAlso node IsNot Nothing Then
                    node.List.Remove(node)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Files one received command under a key. HLD in any case, + and - go under PlusMinusResponse
    ''' with the text itself as value; for example "+" is stored as "+" under "+/-". Other commands
    ''' are keyed by their CommandText and store CommandArguments. They are skipped, returning
    ''' Nothing, when there is no argument (no '=' or nothing after it). The new node is returned so
    ''' the caller can remove it.
    ''' </summary>
    Private Function StoreCommand(ByVal args As DeviceCommandEventArgs) As LinkedListNode(Of String)
        Dim command = args.CommandText
        Dim commandArgument = args.CommandArguments
        If command.ToUpper = "HLD" OrElse command = "+" Then
            'special case for hld and + responses.
            commandArgument = command
            command = PlusMinusResponse
        ElseIf command = "-" Then
            commandArgument = command
            command = PlusMinusResponse
        Else
            If args.CommandArguments.Length = 0 Then
                Return Nothing
            End If
        End If

        SyncLock lkStoredCommands
            If StoredCommands.ContainsKey(command) = False Then
                StoredCommands(command) = New LinkedList(Of String)
            End If
            Dim list = StoredCommands(command)
            ' With 1001 entries the first is dropped before adding, keeping 1001; below that the
            ' list only grows.
            If list.Count > MaximumCommands Then
                list.RemoveFirst()
            End If
            Return list.AddLast(commandArgument)
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns the newest argument for a key and empties that key's list, discarding older ones; ""
    ''' when the key is unknown or its list is empty.
    ''' </summary>
    Public Function PopLastCommandAndClear(ByVal commandText As String) As String
        SyncLock lkStoredCommands
            If StoredCommands.ContainsKey(commandText) = False Then Return ""
            Dim list = StoredCommands(commandText)
            If list.Count = 0 Then Return ""
            Dim result = list.Last.Value
            list.Clear()
            Return result
        End SyncLock
    End Function

    ''' <summary>
    ''' Drains every cached argument for a key, oldest first, logging the key and a count; an
    ''' unknown or empty key gives an empty array.
    ''' </summary>
    Public Function PopAllCommandsAndClear(ByVal commandText As String) As String()
        FileUtility.AppendConsoleLog("PopAllCommandsAndClear called: " & commandText & " - ")
        SyncLock lkStoredCommands
            If StoredCommands.ContainsKey(commandText) = False Then
                FileUtility.AppendConsoleLog("0" & vbNewLine)
                Return New String() {}
            End If
            Dim list = StoredCommands(commandText)
            If list.Count = 0 Then
                FileUtility.AppendConsoleLog("0" & vbNewLine)
                Return New String() {}
            End If
            Dim arr(list.Count) As String
            list.CopyTo(arr, 0)
            list.Clear()
            FileUtility.AppendConsoleLog(CStr(arr.Length) & vbNewLine)
            Return arr
        End SyncLock
    End Function

    Public Sub ClearAllStoredCommands()
        SyncLock lkStoredCommands
            StoredCommands.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' CheckAllPorts returns True on every path, so the loop ends only when cancellation is
    ''' requested.
    ''' </summary>
    Private Sub SearchForDevice()
        While Not worker.CancellationPending
            If CheckAllPorts() = False Then Exit Sub ' not connected properly
            If worker.CancellationPending Then Exit Sub
            'This is all, just keep sniffing for data.
        End While
    End Sub

    Private numTrials As Integer = 0
    Private _comPort As String = ""
    ''' <summary>
    ''' One pass of the worker loop. With a port held, it sends a discovery string when none is
    ''' outstanding and then reads for one check interval. Without a port, it probes candidates
    ''' until one answers, reports DevicePlugged for it, and waits one check interval after each
    ''' probe.
    ''' </summary>
    Private Function CheckAllPorts() As Boolean 'return false to stop
        worker.ReportProgress(DeviceEvents.DeviceCheckStart, New EventArgs)
        'Only check the current port if it is valid (not set)
        If CurrentPort IsNot Nothing Then ' trying to detect the baud
            ' Established doubles as "discovery outstanding": one send per cycle, and ReadData
            ' clears it when the reply arrives, which arms the next send.
            If Not Established Then
                If Not SuspendDiscovery Then
                    Write(DeviceHelper.DiscoveryToSend)
                    EstablishTime = Now
                    Established = True
                End If
            End If
            WaitForCheck()
            Return True
        End If
        ' Copies the known serial names so the array can be replaced by the single pinned port
        ' without touching the shared list.
        Dim ports(DeviceHelper.SerialPortNames.Count - 1) As String
        DeviceHelper.SerialPortNames.CopyTo(ports, 0)
        ' A port given to SetPort restricts probing to that port alone.
        If _comPort <> "" Then
            ports = New String(0) {}
            ports(0) = _comPort
        End If
        For Each portName In ports
            ' TCP names are accepted as they are; a serial name must still be among the known
            ' serial ports, so a pinned serial port that has disappeared is skipped.
            If portName.StartsWith("tcp", StringComparison.CurrentCultureIgnoreCase) OrElse DeviceHelper.SerialPortNames.Contains(portName) Then
                If CheckPort(portName) Then
                    worker.ReportProgress(DeviceEvents.DevicePlugged, New DeviceEventArgs(portName))
                    WaitForCheck()
                    Exit For
                Else
                    WaitForCheck()
                End If
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Called from WaitForCheck whether or not a port is held. It tracks the discovery heartbeat,
    ''' cleans the text and hands it to the command parser. Example with CheckInterval 250 and no
    ''' reply: resends go out past 250, 500, up to 1750 ms from the first send, seven in all. Past
    ''' 2000 ms the port is closed and DeviceUnPlugged is reported.
    ''' </summary>
    Private Sub ReadData()
        Dim data = ReadExisting()
        ' While discovery is suspended nothing counts as outstanding, so the timeout below cannot
        ' fire; a reply anywhere in the chunk also resets the cycle.
        If SuspendDiscovery Or data.Contains(DeviceHelper.DiscoveryToRecieve) Then
            Established = False
            numTrials = 0
        End If
        If Established And (Now - EstablishTime).TotalMilliseconds > iRespondDelay Then
            Established = False
            'we expected a response from the other computer; none came.
            Dim portName = CurrentPort.PortName
            ' The name was read first because this clears CurrentPort; the next CheckAllPorts pass
            ' then goes back to probing.
            CloseCurrentPort()
            worker.ReportProgress(DeviceEvents.DeviceUnPlugged, New DeviceEventArgs(portName))
            Return
        End If
        If SuspendDiscovery = False And Established And (Now - EstablishTime).TotalMilliseconds > ((numTrials + 1) * CheckInterval) Then
            Write(DeviceHelper.DiscoveryToSend)
            numTrials += 1
        End If
        ' The discovery reply is stripped, and CR+NUL and doubled CRs collapse to one CR; any
        ' empty pieces left over are dropped by the split in CheckForCommand.
        data = data.Replace(DeviceHelper.DiscoveryToRecieve, "")
        data = data.Replace(vbCr & ControlChars.NullChar, vbCr)
        data = data.Replace(vbCr & vbCr, vbCr)
        If String.IsNullOrEmpty(data) Then
            Return
        End If
        ' The cleaned text is reported before parsing, so DeviceDataRead also sees partial lines.
        worker.ReportProgress(DeviceEvents.DeviceDataRecieved, New DeviceDataReceivedEventArgs(data))
        CommandBuffer &= data
        CheckForCommand()
    End Sub
    ''' <summary>
    ''' Splits the buffer on CommandDelimiter and reports each complete command; a trailing piece
    ''' with no delimiter after it is kept for the next read. Example: "A=1", CR, "B", CR, "C="
    ''' gives A=1 (type A, argument 1) and B (type B, no argument), and keeps "C=".
    ''' </summary>
    Private Sub CheckForCommand()
        Dim cbuffer = CommandBuffer
        Dim commands() As String = cbuffer.Split(New String() {CommandDelimiter}, StringSplitOptions.RemoveEmptyEntries)
        Dim cnt = commands.Length
        ' Compares the last delimiter position with where a final delimiter would start; with no
        ' delimiter at all LastIndexOf is -1, so the whole buffer counts as partial.
        If cbuffer.LastIndexOf(CommandDelimiter) < cbuffer.Length - CommandDelimiter.Length Then
            cnt -= 1
        End If
        For i = 0 To cnt - 1
            Dim commandtext = commands(i)
            Dim commandtype = commandtext
            Dim commandarg = ""
            ' Only the first '=' splits, so "K=a=b" gives type K and argument "a=b".
            Dim index = commands(i).IndexOf("=")
            If index >= 0 Then
                commandtype = commandtext.Substring(0, index)
                commandarg = commandtext.Substring(index + 1)
            End If
            ' worker_ProgressChanged casts the percentage back to DeviceEvents.
            worker.ReportProgress(DeviceEvents.DeviceCommand, New DeviceCommandEventArgs(commandtext, commandtype, commandarg))
        Next
        If cnt < commands.Length Then
            CommandBuffer = commands(commands.Length - 1)
        Else
            CommandBuffer = ""
        End If
    End Sub


    ''' <summary>
    ''' Sleeps for about one CheckInterval, reading every ReadInterval. With the defaults 100 and
    ''' 250, the loop runs for i = 100 and 200: two 100 ms sleeps, each followed by a read. When
    ''' ReadInterval is not below CheckInterval, it sleeps CheckInterval and then the difference,
    ''' one ReadInterval in all, and reads once. Returns False on cancellation; callers ignore the
    ''' result.
    ''' </summary>
    Private Function WaitForCheck() As Boolean
        Dim rd = ReadInterval
        Dim ck = CheckInterval
        If rd < ck Then
            ' we should do a few reads...
            For i = rd To ck Step rd
                If worker.CancellationPending Then Return False
                Thread.Sleep(rd)
                ReadData()
            Next
        Else
            If worker.CancellationPending Then Return False
            Thread.Sleep(ck)
            Thread.Sleep(rd - ck)
            ReadData()
        End If
        Return True

    End Function

    ''' <summary>
    ''' A port name starting with "tcp" in any case is treated as a network connection.
    ''' </summary>
    Private Function IsTCP(ByVal portName As String)
        Return portName.StartsWith("tcp", StringComparison.CurrentCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' Opens a candidate port. Unless StopDiscovery is set, it sends the discovery string, waits
    ''' 200 ms for TCP or iReadDelay for serial, and keeps the port only if the reply shows up in
    ''' what was read. Each failure reports DeviceComChecked with status Closed and the error text
    ''' and returns False. Success stores the connection as CurrentPort and reports Open.
    ''' </summary>
    Private Function CheckPort(ByVal portName As String) As String
        Dim cc As ControllerConnection
        Try
            If portName.StartsWith("tcp", StringComparison.CurrentCultureIgnoreCase) Then
                worker.ReportProgress(DeviceEvents.DeviceComChecked, New DeviceComCheckedEventArgs(portName, ComPortStatus.Opening))
            End If
            cc = New ControllerConnection(portName)
            cc.Open(worker)
        Catch ex As Exception
            worker.ReportProgress(DeviceEvents.DeviceComChecked, New DeviceComCheckedEventArgs(portName, ComPortStatus.Closed, Err.Description))
            Return False
        End Try
        Try
            ' Stale bytes are dropped so the reply check sees only what answers this probe.
            cc.DiscardInBuffer()
            cc.DiscardOutBuffer()
            ' With StopDiscovery set, the opened port is accepted without any handshake.
            If StopDiscovery = False Then
                Dim rd As Integer = IIf(IsTCP(portName), 200, iReadDelay)
                cc.WriteTimeout = rd
                cc.Write(DeviceHelper.DiscoveryToSend)
                Threading.Thread.Sleep(rd)
                Dim s = cc.ReadExisting
                If s.IndexOf(DeviceHelper.DiscoveryToRecieve) < 0 Then

                    Try
                        cc.Close()
                    Catch
                    End Try
                    worker.ReportProgress(DeviceEvents.DeviceComChecked, New DeviceComCheckedEventArgs(portName, ComPortStatus.Closed, "Device not found."))
                    Return False
                End If
            End If
        Catch
            Try
                cc.Close()
            Catch
            End Try
            worker.ReportProgress(DeviceEvents.DeviceComChecked, New DeviceComCheckedEventArgs(portName, ComPortStatus.Closed, Err.Description))
            Return False
        End Try
        CurrentPort = cc
        worker.ReportProgress(DeviceEvents.DeviceComChecked, New DeviceComCheckedEventArgs(portName, ComPortStatus.Open))
        Return True
    End Function

    ''' <summary>
    ''' Errors while closing are swallowed, and CurrentPort is cleared on every path so the loop
    ''' resumes probing.
    ''' </summary>
    Private Sub CloseCurrentPort()
        Try
            If CurrentPort IsNot Nothing AndAlso CurrentPort.IsOpen Then
                CurrentPort.DiscardInBuffer()
                CurrentPort.DiscardOutBuffer()
                CurrentPort.Close()
                CurrentPort.Dispose()
            End If
        Catch
        End Try
        CurrentPort = Nothing
    End Sub

    ''' <summary>
    ''' Requests cancellation and gives the worker about 200 ms, but does not wait for it to finish.
    ''' DeviceUnPlugged is raised here directly on the caller's thread, and only if a port is still
    ''' open.
    ''' </summary>
    Public Sub Disconnect()
        If worker IsNot Nothing Then
            worker.CancelAsync()
            Application.DoEvents()
            Thread.Sleep(200)
        End If
        If CurrentPort IsNot Nothing AndAlso CurrentPort.IsOpen Then RaiseEvent DeviceUnPlugged(Me, New DeviceEventArgs(CurrentPort.PortName))
        CloseCurrentPort()
    End Sub


    ''' <summary>
    ''' Shares _writeLock with ReadExisting, so a caller's SendCommand and the worker's polling read
    ''' never use the port at once; False when no port is open or the write throws.
    ''' </summary>
    Public Function Write(ByVal data As String) As Boolean
        SyncLock _writeLock
            If CurrentPort Is Nothing OrElse CurrentPort.IsOpen = False Then Return False
            Try
                CurrentPort.Write(data)
            Catch
                Return False
            End Try
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Appends a CR only when the command contains none anywhere, so a string that already holds
    ''' CRs is sent unchanged.
    ''' </summary>
    Public Function SendCommand(ByVal command As String) As Boolean
        If command.Contains(vbCr) Then
            Return Write(command)
        Else
            Return Write(command & vbCr)
        End If

    End Function

    ''' <summary>
    ''' Gives "" when no port is open or the read throws; ReadData treats that as nothing received.
    ''' </summary>
    Public Function ReadExisting() As String
        SyncLock _writeLock
            If CurrentPort Is Nothing OrElse CurrentPort.IsOpen = False Then Return ""
            Try
                Return CurrentPort.ReadExisting
            Catch
            End Try
        End SyncLock
        Return ""
    End Function

    ''' <summary>
    ''' "Auto" in any case returns to scanning all ports, and any other name pins probing to it.
    ''' Disconnect runs before StopDiscovery changes and Connect runs after, so the restarted loop
    ''' sees the new setting. A pinned serial port skips the handshake and heartbeat; a pinned TCP
    ''' port keeps both.
    ''' </summary>
    Public Sub SetPort(ByVal comport As String)
        If String.Equals(comport, "Auto", StringComparison.CurrentCultureIgnoreCase) Then
            _comPort = ""
        Else
            _comPort = comport
        End If
        Disconnect()
        StopDiscovery = _comPort <> "" AndAlso Not IsTCP(_comPort)
        Connect()
    End Sub
End Class

#Region "Public Events, Types"

''' <summary>
''' Shared by event argument types that carry a port name, so a handler can read Port without
''' knowing the concrete type.
''' </summary>
Public Interface iDeviceEventArgs
    ReadOnly Property Port() As String
End Interface
' The types below stand again, fuller, in DeviceEvents.vb, DeviceEventArgs.vb, DeviceDataReceivedEventArgs.vb,
' DeviceCommandEventArgs.vb, ComPortStatus.vb and DeviceComCheckedEventArgs.vb, which every caller uses: these
' copies stay out of the build.
#If False Then
Public Class DeviceEventArgs : Inherits EventArgs
    Implements iDeviceEventArgs
    Private _port As String
    Public ReadOnly Property Port() As String Implements iDeviceEventArgs.Port
        Get
            Return _port
        End Get
    End Property
    Public Sub New(ByVal port As String)
        _port = port
    End Sub

End Class
''' <summary>
''' Values travel through ReportProgress as the percentage and are cast back in
''' worker_ProgressChanged.
''' </summary>
Public Enum DeviceEvents
    DeviceUnPlugged
    DevicePlugged
    DeviceDataRecieved
    DeviceComChecked
    DeviceCheckStart
    DeviceCommand
End Enum


Public Delegate Sub DevicePluggedHandler(ByVal sender As Object, ByVal e As DeviceEventArgs)
Public Delegate Sub DeviceUnPluggedHandler(ByVal sender As Object, ByVal e As DeviceEventArgs)
Public Delegate Sub DeviceDataReceivedHandler(ByVal sender As Object, ByVal e As DeviceDataReceivedEventArgs)
Public Delegate Sub DeviceComCheckedHandler(ByVal sender As Object, ByVal e As DeviceComCheckedEventArgs)
Public Delegate Sub DeviceCheckStartHandler(ByVal sender As Object, ByVal e As EventArgs)
Public Delegate Sub DeviceCommandHandler(ByVal sender As Object, ByVal e As DeviceCommandEventArgs)


Public Class DeviceDataReceivedEventArgs : Inherits EventArgs
    Private _data As String
    Public ReadOnly Property Data() As String
        Get
            Return _data
        End Get
    End Property
    Public Sub New(ByVal data As String)
        _data = data
    End Sub
End Class

Public Class DeviceCommandEventArgs : Inherits EventArgs
    Private _commandtext As String
    Private _commandType As String, _CommandArguments As String
    Public ReadOnly Property CommandText As String
        Get
            Return _commandtext
        End Get
    End Property
    Public ReadOnly Property CommandType As String
        Get
            Return _commandType
        End Get
    End Property
    Public ReadOnly Property CommandArguments As String
        Get
            Return _CommandArguments
        End Get
    End Property


    Public Sub New(ByVal commandText As String, ByVal commandType As String, ByVal commandArg As String)
        Me._commandtext = commandText
        Me._commandType = commandType
        Me._CommandArguments = commandArg
    End Sub


    ''' <summary>
    ''' Set by a DeviceCommand handler to drop the argument StoreCommand cached for this command.
    ''' </summary>
    Public RemoveFromCache As Boolean = False


End Class

''' <summary>
''' Statuses sent through DeviceComChecked: Opening only for TCP ports before the connection is
''' created, Closed on a failed probe, Open when CheckPort keeps the port.
''' </summary>
Public Enum ComPortStatus
    Closed
    Opening
    Open
End Enum
Public Class DeviceComCheckedEventArgs : Inherits EventArgs
    Implements iDeviceEventArgs
    Private _port As String
    Private _status As ComPortStatus
    Protected _error As String
    Public ReadOnly Property Port() As String Implements iDeviceEventArgs.Port
        Get
            Return _port
        End Get
    End Property
    Public ReadOnly Property Status() As ComPortStatus
        Get
            Return _status
        End Get
    End Property
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _error
        End Get
    End Property
    ''' <summary>
    ''' CheckPort passes Err.Description or "Device not found." here; without it the message is "".
    ''' </summary>
    Public Sub New(ByVal port As String, ByVal status As ComPortStatus, Optional ByVal [error] As String = "")
        _port = port
        _status = status
        _error = [error]
    End Sub
End Class

#End If
#End Region
End Namespace
