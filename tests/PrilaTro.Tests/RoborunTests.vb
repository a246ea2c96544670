Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts the program's main form the way the application framework does, then checks its tabs, its
''' idle status and its first exchange with a controller over TCP. WithMainForm builds the form
''' through reflection, points it at a Trees folder beside the test output, shows it, runs the body
''' and closes it. Exceptions raised on the UI thread are collected along the way so that they fail
''' the test.
''' </summary>
Public Class RoborunTests
    ''' <summary>
    ''' Creates the main form as the program's start does (My.Application's OnCreateMainForm), shows
    ''' it, runs the body and closes it; an exception on the form's thread fails the test.
    ''' </summary>
    Friend Shared Sub WithMainForm(ByVal body As Action(Of Roborun))
        UiThread.Run(Sub()
                         Dim failures As New List(Of Exception)
                         ' Application.ThreadException receives exceptions that the message loop
                         ' catches, which would otherwise never reach the test.
                         Dim onError As ThreadExceptionEventHandler = Sub(s, e) failures.Add(e.Exception)
                         AddHandler Application.ThreadException, onError
                         Try
                             Dim app As New PrilaTro.My.MyApplication()
                             Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                             ' OnCreateMainForm and MainForm are non-public members of the
                             ' generated MyApplication, so they are reached through reflection.
                             GetType(PrilaTro.My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
                             Dim form = DirectCast(GetType(PrilaTro.My.MyApplication).GetProperty("MainForm", flags).GetValue(app), Roborun)
                             ' The form lists the Trees folder beside the program; the test host is not the program.
                             Dim trees = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Trees")
                             ' Set before Show, so that the form's load already lists this folder.
                             GetType(Roborun).GetField("_treesPath", flags).SetValue(form, trees & IO.Path.DirectorySeparatorChar)
                             form.Show()
                             Try
                                 body(form)
                             Finally
                                 ' The form is closed in Finally even when the body fails, so it
                                 ' never outlives the test.
                                 form.Close()
                             End Try
                             ' Pumping lets the closing events run, so any errors they raise are
                             ' collected before the check.
                             Pump(Function() False, 200)
                             Assert.Empty(failures)
                         Finally
                             ' The handler is removed so that later tests do not add to this list.
                             RemoveHandler Application.ThreadException, onError
                         End Try
                     End Sub)
    End Sub

    <Fact>
    Public Sub Start_CreatesTheMainForm_WhichShowsItsTabs()
        WithMainForm(Sub(form)
                         Assert.Equal({"Configuration", "Run", "Console", "Scripting"},
                                      form.tabMain.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text).ToArray())
                         Assert.IsType(Of Evrelio.MicroBasic.Editor)(form.tpSyntax.Controls(0))
                         For Each page As TabPage In form.tabMain.TabPages
                             ' Selecting each page and pumping lets every tab build and lay out
                             ' its controls; any error on the way lands in failures.
                             form.tabMain.SelectedTab = page
                             Pump(Function() False, 100)
                         Next
                         Assert.Equal("Disconnected", form.lblDeviceStatus.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Connect_OverTcp_ShowsConnected_AndAsksForTheBoards()
        Using controller As New FakeController()
            WithMainForm(Sub(form)
                             form.device.SetPort(controller.PortName)
                             ' The status label turns to "Connected" once the device is plugged.
                             Assert.True(Pump(Function() form.lblDeviceStatus.Text = "Connected"))
                             ' The received text is passed as the failure message, so a failed
                             ' wait shows what the controller did get.
                             Assert.True(Pump(Function() controller.Text.Contains("?trn" & vbCr), 3000), controller.Text)
                             ' A reply no tab takes goes on to the trees' listeners; TRN is followed by ?FID.
                             controller.Send("+" & vbCr & "TRN=A:B" & vbCr)
                             Assert.True(Pump(Function() controller.Text.Contains("?FID" & vbCr)), controller.Text)
                             form.timerRevision.Stop()
                         End Sub)
        End Using
    End Sub
End Class
