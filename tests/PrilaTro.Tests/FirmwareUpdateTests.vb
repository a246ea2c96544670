Imports System.ComponentModel
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading
Imports PrilaTro.DeviceHelpers

''' <summary>
''' The updates started from Roborun's buttons on a connected controller (FakeController); while the handler waits
''' in a dialog, the test acts from a timer, and every message box is answered as a user who goes on.
''' </summary>
Public Class FirmwareUpdateTests

    ''' <summary>Runs act once, from a timer of the UI thread, when condition holds.</summary>
    Private Shared Sub WhenTrue(ByVal condition As Func(Of Boolean), ByVal act As Action)
        ' This is a forms timer, so condition and act run on the UI thread and keep running while
        ' a modal dialog is open.
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   If Not condition() Then Return
                                   ' The timer is disposed before act, so act runs once even if it
                                   ' opens a dialog whose message loop keeps ticking timers.
                                   timer.Dispose()
                                   act()
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Runs body, answering each message box with Yes, else OK; returns their texts.</summary>
    Private Shared Function Answering(ByVal body As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' Mono's message box is matched by type name; DialogResult
                                       ' None skips a box already answered but not yet closed, and
                                       ' ToList copies the list because clicking closes forms
                                       ' during the loop.
                                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None).ToList()
                                           ' Mono's message box keeps its text in a private field.
                                           texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                           ' In a Yes/No box only Yes matches, and in an OK box
                                           ' only OK.
                                           box.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes" OrElse b.Text = "OK").PerformClick()
                                       Next
                                   End Sub
            timer.Start()
            ' Body runs here on the UI thread; the boxes it opens are answered from the timer, and
            ' their texts come back in the order they were shown.
            body()
        End Using
        Return texts
    End Function

    ''' <summary>Connects the form to the controller and opens the Console tab, which holds the update buttons.</summary>
    Private Shared Sub Connect(ByVal form As Roborun, ByVal controller As FakeController)
        form.device.SetPort(controller.PortName)
        ' The status label reading Connected shows the connection is up before the tab is changed.
        Assert.True(Pump(Function() form.lblDeviceStatus.Text = "Connected"))
        form.tabMain.SelectedTab = form.TabConsole
        Pump(Function() False, 100)
    End Sub

    ''' <summary>
    ''' Plays the controller's loader on /dev/ttyS81, the far end of the null modem (stubs/null-modem, started here
    ''' unless it runs): after %reset it starts, and it answers the programming request w with IAP and C.
    ''' </summary>
    Private Class LoaderOnNullModem
        Implements IDisposable

        ''' <summary>
        ''' Goes five levels up from the test's output directory to the null-modem scripts.
        ''' </summary>
        Private Shared ReadOnly NullModem As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/null-modem"))
        Private ReadOnly startedNullModem As Boolean
        Private ReadOnly port As SerialPort
        Private ReadOnly serving As Thread
        Private stopping As Boolean

        Public Sub New()
            ' An existing /dev/ttyS80 is taken to mean the pair already runs; startedNullModem
            ' makes Dispose stop only a pair that was started here.
            If Not File.Exists("/dev/ttyS80") Then
                RunNullModem("start")
                startedNullModem = True
            End If
            ' The program opens /dev/ttyS80; this end uses the program's baud rate.
            port = New SerialPort("/dev/ttyS81", DeviceHelper.BaudRate)
            port.Open()
            serving = New Thread(AddressOf Serve) With {.IsBackground = True}
            serving.Start()
        End Sub

        Private Sub Serve()
            Dim received = ""
            Dim answered = 0
            Do Until stopping
                If port.BytesToRead = 0 Then
                    Thread.Sleep(10)
                    Continue Do
                End If
                ' All text read is kept, so %reset is found even if it is split across reads, and
                ' EndsWith checks the latest character.
                received &= port.ReadExisting()
                ' answered moves from 0 to 1 on %reset and from 1 to 2 on a trailing w; after that
                ' nothing more is written.
                If answered = 0 AndAlso received.Contains("%reset") Then
                    port.Write("starting..." & vbCr)
                    answered = 1
                ElseIf answered = 1 AndAlso received.EndsWith("w") Then
                    port.Write("IAP" & vbCr & "CCC")
                    answered = 2
                End If
            Loop
        End Sub

        Private Shared Sub RunNullModem(ByVal script As String)
            ' Runs the script with bash and requires it to finish within 30 s with exit code 0.
            Using process = Diagnostics.Process.Start(New ProcessStartInfo("bash", Path.Combine(NullModem, script)) With {.UseShellExecute = False})
                Assert.True(process.WaitForExit(30000) AndAlso process.ExitCode = 0, "stubs/null-modem/" & script & " failed")
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            stopping = True
            ' The loop is stopped and joined before the port closes, so Serve never reads a closed
            ' port.
            serving.Join()
            port.Close()
            If startedNullModem Then RunNullModem("stop")
        End Sub
    End Class

    <Fact>
    Public Sub UpdateFirmware_RunsToTheSerialLibrarysKeyCheck_WhichRefuses()
        Dim file = Path.Combine(Path.GetTempPath(), "firmware.bin")
        ' A 2048-byte file of zeros is enough to reach the upload step.
        IO.File.WriteAllBytes(file, New Byte(2047) {})
        Using loader As New LoaderOnNullModem(), controller As New FakeController()
            RoborunTests.WithMainForm(Sub(form)
                                          Connect(form, controller)
                                          Dim dialog As frmUpdateFirmware = Nothing
                                          WhenTrue(Function() Shown(Of frmUpdateFirmware)() IsNot Nothing,
                                                   Sub()
                                                       dialog = Shown(Of frmUpdateFirmware)()
                                                       ' Manual mode with /dev/ttyS80, the program's end of
                                                       ' the null modem, whose far end LoaderOnNullModem
                                                       ' plays.
                                                       dialog.radManual.Checked = True
                                                       dialog.ddlPort.SelectedItem = "/dev/ttyS80"
                                                       dialog.txtFilePath.Text = file
                                                       dialog.btnProgram.PerformClick()
                                                       ' Once the update stops and the Cancel button reads
                                                       ' Close, clicking it closes the dialog, so the
                                                       ' update button's click can return.
                                                       WhenTrue(Function() dialog.btnCancel.Text = "Close" AndAlso Not dialog.IsRunning, AddressOf dialog.btnCancel.PerformClick)
                                                   End Sub)
                                          ' The first box is the warning before the dialog, and
                                          ' the second is the error after the key check.
                                          Dim messages = Answering(AddressOf form.btnUpdateFirmware.PerformClick)
                                          Assert.Equal({"You are about to load new firmware in the controller. This will cause existing code and configuration to be erased. Do you wish to continue?",
                                                        "Error occured: " & vbCrLf & "See log for details."}, messages)
                                          ' chk5 being checked shows the update reached that step;
                                          ' on failure the log is shown.
                                          Assert.True(dialog.chk5.Checked, dialog.txtLog.Text)
                                          Assert.EndsWith("Uploading firmware file...error." & vbCrLf & "Bad key code" & vbCrLf, dialog.txtLog.Text)
                                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateControllerLogic_OffersOnlyTheProgramsPort_AndRefusesAFileWithoutItsPrefix()
        Using controller As New FakeController()
            BoardTreeTests.WithBoards(controller, False, Sub(form, prompts)
                                          form.tabMain.SelectedTab = form.TabConsole
                                          ' These are set inside the timer callback and read after
                                          ' the click returns.
                                          Dim ports As Object() = Nothing
                                          Dim picked As New CancelEventArgs()
                                          WhenTrue(Function() Shown(Of frmUpdateLogic)() IsNot Nothing,
                                                   Sub()
                                                       Dim dialog = Shown(Of frmUpdateLogic)()
                                                       ports = dialog.ddlPort.Items.Cast(Of Object)().ToArray()
                                                       ' As the file dialog does when a file is picked.
                                                       dialog.dlgSelectFirmware.FileName = Path.Combine(Path.GetTempPath(), "P_logic.bin")
                                                       ' OnFileOk is protected; invoking it raises FileOk
                                                       ' with picked, so frmUpdateLogic's handler runs as
                                                       ' it would for a real pick.
                                                       GetType(FileDialog).GetMethod("OnFileOk", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog.dlgSelectFirmware, {picked})
                                                       dialog.btnCancel.PerformClick()
                                                   End Sub)
                                          Dim messages = Answering(AddressOf form.btnUpdateControllerLogic.PerformClick)
                                          ' Only the program's port is offered, because
                                          ' frmUpdateLogic's Load replaces the listed ports.
                                          Assert.Equal({controller.PortName}, ports)
                                          Assert.True(picked.Cancel)
                                          ' The power warning comes before the dialog, and the
                                          ' refusal comes from inside it.
                                          Assert.Equal({"Make sure that the controller is powered solely via the Power Control connection", "Invalid Control Logic update file."}, messages)
                                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateFirmwareUsb_AsksTheUid_RestartsInDfu_AndStartsTheLoaderWithTheUid()
        Using controller As New FakeController()
            BoardTreeTests.WithBoards(controller, False, Sub(form, prompts)
                                          form.tabMain.SelectedTab = form.TabConsole
                                          ' The test host is not the program: the loader is the one beside PrilaTro.exe.
                                          Dim saved = PrilaTro.My.Settings.DFULoaderPath
                                          ' The setting is restored in Finally, so a failing click
                                          ' does not leave it changed for other tests.
                                          PrilaTro.My.Settings.DFULoaderPath = Path.Combine(Path.GetDirectoryName(GetType(Roborun).Assembly.Location), "DFULoader.exe")
                                          ' The UI thread is blocked in the click, so the UID
                                          ' reply is sent from another thread once ?UID arrives,
                                          ' or after 5 s in any case.
                                          Dim replying As New Thread(Sub()
                                                                         SpinWait.SpinUntil(Function() controller.Text.Contains("?UID" & vbCr), 5000)
                                                                         controller.Send("UID=4242" & vbCr)
                                                                     End Sub)
                                          replying.Start()
                                          Try
                                              Answering(AddressOf form.btnUpdateFirmwareUSB.PerformClick)
                                          Finally
                                              PrilaTro.My.Settings.DFULoaderPath = saved
                                          End Try
                                          ' ?UID must be followed directly by the %dfu command,
                                          ' with nothing sent between them.
                                          Assert.Contains("?UID" & vbCr & "%dfu 321654987" & vbCr, controller.Text)
                                          ' Mono runs the stand-in as "mono DFULoader.exe ...".
                                          Dim loader As Process = Nothing
                                          Assert.True(SpinWait.SpinUntil(Function()
                                                                             ' The trailing space requires an argument after the
                                                                             ' program name, because the NUL separators of /proc
                                                                             ' become spaces.
                                                                             loader = Process.GetProcesses().FirstOrDefault(Function(p) CommandLine(p).Contains("DFULoader.exe "))
                                                                             Return loader IsNot Nothing
                                                                         End Function, 5000))
                                          Dim line = CommandLine(loader)
                                          ' The loader is killed before the assert, so it does not
                                          ' outlive a failure.
                                          loader.Kill()
                                          ' 4242 comes from the UID reply, and the -fid value
                                          ' comes from the FID reply in WithBoards with spaces
                                          ' replaced by underscores; the final space comes from
                                          ' the closing NUL.
                                          Assert.EndsWith("DFULoader.exe -uid 4242 -fid Test_v2.0_01/01/2026 ", line)
                                      End Sub)
        End Using
    End Sub

    Private Shared Function CommandLine(ByVal p As Process) As String
        Try
            ' On Linux, /proc/<pid>/cmdline separates and ends the arguments with NUL, so
            ' replacing NUL gives a space-separated line with a trailing space.
            Return IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Replace(vbNullChar, " ")
        Catch
            ' A process that has exited or cannot be read yields an empty line, so the search just
            ' goes on.
            Return ""
        End Try
    End Function
End Class
