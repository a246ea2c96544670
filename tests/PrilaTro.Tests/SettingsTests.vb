Imports System.IO

Public Class SettingsTests
    ''' <summary>
    ''' Runs the body in a new application domain, as a new start of the program: My.Settings finds
    ''' and reads its file anew there. Returns what the body left under "result".
    ''' </summary>
    Private Shared Function InNewStart(ByVal body As CrossAppDomainDelegate) As Object
        Dim domain = AppDomain.CreateDomain("start", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domain.DoCallBack(body)
            Return domain.GetData("result")
        Finally
            AppDomain.Unload(domain)
        End Try
    End Function

    Private Shared Sub OpenAndCloseTheProgram()
        ' The form's load runs LoadSettings, its closing SaveSettings.
        RoborunTests.WithMainForm(Sub(form)
                                  End Sub)
    End Sub

    Private Shared Sub ReadTheSettings()
        Dim settings = PrilaTro.My.MySettings.Default
        AppDomain.CurrentDomain.SetData("result", {settings.TcpAddress, settings.DFULoaderPath})
    End Sub

    <Fact>
    Public Sub FirstStart_SavesTheDefaults_AsTheyAreReadBack()
        ' Mono keeps user.config under XDG_DATA_HOME: a new, empty folder there is a first start.
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim previous = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", folder)
        Try
            InNewStart(AddressOf OpenAndCloseTheProgram)
            Assert.NotEmpty(Directory.GetFiles(folder, "user.config", SearchOption.AllDirectories))
            Assert.Equal({"127.0.0.1", "%ApplicationPath%\DFULoader.exe"}, InNewStart(AddressOf ReadTheSettings))
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", previous)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub
End Class
