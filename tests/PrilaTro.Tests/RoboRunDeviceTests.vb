Imports PrilaTro.DeviceHelpers

''' <summary>
''' Drives a RoboRunDevice against a FakeController on the shared UI thread, checking how it finds
''' the controller, splits incoming data into command lines, sends commands and keeps replies to be
''' popped. WithDevice connects, then waits for DevicePlugged before each body and disconnects after
''' it, so every test starts from a plugged device. The device's events are raised only while Pump
''' runs the message loop, so each check waits through Pump.
''' </summary>
Public Class RoboRunDeviceTests
    ''' <summary>
    ''' Picks the fake controller's port as the program does (SetPort, which disconnects first) with
    ''' the program's intervals, and waits for DevicePlugged.
    ''' </summary>
    Private Shared Sub WithDevice(ByVal body As Action(Of RoboRunDevice, FakeController))
        UiThread.Run(Sub()
                         Using controller As New FakeController(), device As New RoboRunDevice()
                             ' The unplug timing checked in the first test depends on these two
                             ' values.
                             device.CheckInterval = 250
                             device.ReadInterval = 10
                             Dim plugged = False
                             AddHandler device.DevicePlugged, Sub(s, e) plugged = True
                             device.SetPort(controller.PortName)
                             ' Pump gives up after its default 5 s, and the assertion then fails
                             ' with this message.
                             Assert.True(Pump(Function() plugged), "DevicePlugged was not raised")
                             body(device, controller)
                             ' Disconnect runs before the Using block disposes the device and the
                             ' controller.
                             device.Disconnect()
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub Connect_FindsTheController_ReportsItsLines_AndLosesItWhenItStopsAnswering()
        WithDevice(Sub(device, controller)
                       Dim commands As New List(Of DeviceCommandEventArgs)
                       Dim unplugged = False
                       AddHandler device.DeviceCommand, Sub(s, e) commands.Add(e)
                       AddHandler device.DeviceUnPlugged, Sub(s, e) unplugged = True
                       controller.Send("TRN=A:B" & vbCr)
                       Assert.True(Pump(Function() commands.Count > 0))
                       ' A line of the form NAME=ARGS is split at '=' into CommandText and
                       ' CommandArguments.
                       Assert.Equal("TRN", commands(0).CommandText)
                       Assert.Equal("A:B", commands(0).CommandArguments)
                       ' The keep-alive holds the link while the controller answers...
                       Assert.False(Pump(Function() unplugged, 1500))
                       ' ...and drops it about 2 s after the answers stop.
                       controller.Answering = False
                       ' Once the controller stops answering, DeviceUnPlugged must follow within 4
                       ' s.
                       Assert.True(Pump(Function() unplugged, 4000))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SendCommand_EndsTheCommandWithCr()
        WithDevice(Sub(device, controller)
                       ' controller.Text collects everything the controller has received, so the
                       ' checks below compare the whole stream so far.
                       Assert.True(device.SendCommand("?trn"))
                       Assert.True(Pump(Function() controller.Text = "?trn" & vbCr))
                       ' A command that already holds its CR goes out as it is.
                       device.SendCommand("!r 0" & vbCr)
                       ' No second CR is added: the stream holds exactly two commands, each ending
                       ' in one CR.
                       Assert.True(Pump(Function() controller.Text = "?trn" & vbCr & "!r 0" & vbCr))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Replies_SplitAcrossReads_AreJoined_AndKeptForPop()
        WithDevice(Sub(device, controller)
                       Dim lines As New List(Of String)
                       AddHandler device.DeviceCommand, Sub(s, e) lines.Add(e.Data)
                       controller.Send("FID=v2")
                       ' The 300 ms pause lets the first fragment be read on its own, so the
                       ' device must hold the unterminated "FID=v2" until a CR arrives.
                       Pump(Function() False, 300)
                       controller.Send(".0" & vbCr & "+" & vbCr)
                       Assert.True(Pump(Function() lines.Count >= 2))
                       ' Each CR ends one line, so the two fragments join into "FID=v2.0" and "+"
                       ' follows as its own line.
                       Assert.Equal({"FID=v2.0", "+"}, lines)
                       ' The value is kept under its command name, and popping clears it, so a
                       ' second pop returns an empty string.
                       Assert.Equal("v2.0", device.PopLastCommandAndClear("FID"))
                       Assert.Equal("", device.PopLastCommandAndClear("FID"))
                       ' +, - and HLD replies are kept under one key.
                       Assert.Equal("+", device.PopLastCommandAndClear(RoboRunDevice.PlusMinusResponse))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SdCardLines_KeepTheWholeLine_AndEndOnTheCachedPlusMinusKey()
        WithDevice(Sub(device, controller)
                       Dim lines As New List(Of DeviceCommandEventArgs)
                       AddHandler device.DeviceCommand, Sub(s, e) lines.Add(e)
                       ' Four lines: a file name without '=', a name=value pair, and the two reply
                       ' markers HLD and -.
                       controller.Send("LOG1.TXT" & vbCr & "AI=1:2" & vbCr & "HLD" & vbCr & "-" & vbCr)
                       Assert.True(Pump(Function() lines.Count >= 4))
                       ' Arguments holds each line whole, whatever its form.
                       Assert.Equal({"LOG1.TXT", "AI=1:2", "HLD", "-"}, lines.Select(Function(e) e.Arguments))
                       Dim plusMinus = RoboRunDevice.PlusMinusResponse
                       ' Command is the whole line when it has no '=', the part before '='
                       ' otherwise, and the shared PlusMinusResponse key for HLD and -.
                       Assert.Equal({"LOG1.TXT", "AI", plusMinus, plusMinus}, lines.Select(Function(e) e.Command))
                   End Sub)
    End Sub
End Class
