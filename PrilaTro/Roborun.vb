' Serves as the main device console form: it resolves board tree files, keeps user settings,
' buffers the device log and reports connection status. The constructor registers the built-in
' constant list, builds the designer controls, gathers the ten output text boxes into lstOutData
' and hands the shared device to the node dialog and diagnostics. Load lists the board tree files,
' sets an unknown board, loads settings (resetting them if loading fails), links send buttons to
' their text boxes and connects unless working offline. Device events only append to sbLog or
' update status labels, and a timer drains sbLog into the viewer and the log file. FormClosed
' saves settings, disconnects and ends any emulator process started at construction.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Collections.Specialized
Imports System.Data.Common
Imports PrilaTro.AboutDialog
Imports PrilaTro.DeviceHelpers
Imports LidorSystems.IntegralUI
Imports LidorSystems.IntegralUI.Style
Imports LidorSystems.IntegralUI.Lists
Imports PrilaTro.ToolTextBox
Imports PrilaTro.TreeDesigner

Partial Public Class Roborun
    Inherits Form

    Implements TreeHelpers.Controls.IRangeEditorSupport

#Region "Declarations"

    ''' <summary>
    ''' Its check boxes and slider lists are read and written directly by SaveSettings and
    ''' LoadSettings, so this instance must exist before settings are loaded.
    ''' </summary>
    Private WithEvents joystickConfig As New frmJoystickConfig

    Private isFormClosed As Boolean = False
    Private isUpdatingFirmware As Boolean = False

    Private dlgControllerNotRecognized As New OkForm
    ''' <summary>
    ''' Closes any dialog left over from an earlier call, then shows a new modal instance: an OkForm
    ''' for MessageBoxButtons.OK and a YesNoForm for any other button set. The new instance replaces
    ''' the field, so HideControllerFound can later close it, and its dialog result is returned.
    ''' </summary>
    Private Function ShowControllerFound(message As String, buttons As MessageBoxButtons) As DialogResult
        HideControllerFound()
        If buttons = Windows.Forms.MessageBoxButtons.OK Then
            dlgControllerNotRecognized = New OkForm
            dlgControllerNotRecognized.Caption = message
            Return dlgControllerNotRecognized.ShowDialog(Me)
        Else
            dlgLoadConfiguration = New YesNoForm
            dlgLoadConfiguration.Caption = message
            Return dlgLoadConfiguration.ShowDialog(Me)
        End If
    End Function
    ''' <summary>
    ''' Each visible dialog is hidden and closed, and DoEvents lets the close be processed before a
    ''' new dialog is shown.
    ''' </summary>
    Private Sub HideControllerFound()
        If dlgControllerNotRecognized.Visible Then
            dlgControllerNotRecognized.Visible = False
            dlgControllerNotRecognized.Close()
            Application.DoEvents()
        End If
        If dlgLoadConfiguration.Visible Then
            dlgLoadConfiguration.Visible = False
            dlgLoadConfiguration.Close()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Created up front so HideControllerFound can read Visible before any dialog has been shown.
    ''' </summary>
    Private dlgLoadConfiguration As New YesNoForm
    Private dlgSelectNode As New SelectNodeDialog
    Private dlgControllerLost As New OkForm
    ''' <summary>
    ''' Follows the same close-then-recreate pattern as ShowControllerFound, with only an OK dialog.
    ''' </summary>
    Private Function ShowControllerLost(message As String) As DialogResult
        HideControllerLost()
        dlgControllerLost = New OkForm
        dlgControllerLost.Caption = message
        Return dlgControllerLost.ShowDialog(Me)
    End Function
    Private Sub HideControllerLost()
        If dlgControllerLost.Visible Then
            dlgControllerLost.Visible = False
            dlgControllerLost.Close()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' An empty string means the path has not been computed yet.
    ''' </summary>
    Private _treesPath As String = ""
    Public ReadOnly Property TreesPath() As String Implements TreeHelpers.Controls.IRangeEditorSupport.TreesPath
        Get
            ' Built once from the executable's folder, giving for example "<exe folder>\Trees\".
            ' The trailing backslash lets GetTreeFile's fallback append a file name by plain
            ' concatenation.
            If _treesPath = "" Then
                Dim applicationFile As New FileInfo(Application.ExecutablePath)
                _treesPath = Path.Combine(applicationFile.DirectoryName, "Trees\")
            End If
            Return _treesPath
        End Get
    End Property

    ''' <summary>
    ''' Takes the leading run of digits and dots as the numeric part, trims dots from its ends and
    ''' parses it with en-US rules, so the decimal point is always a dot. For example, "2.1b" gives
    ''' (2.1, "b", "2.1b") and "abc" gives (0, "abc", "abc"). A prefix that does not parse, such as
    ''' "1.2.3", leaves the value at 0 because TryParse zeroes its output on failure.
    ''' </summary>
    Protected Function SplitVersion(version As String) As Tuple(Of Decimal, String, String)
        Dim charCount As Integer = 0
        For i As Integer = 0 To version.Length - 1
            If Char.IsDigit(version, i) OrElse version(i) = "."c Then
                charCount += 1
            Else
                Exit For
            End If
        Next
        Dim culture As New Globalization.CultureInfo("en-US")
        Dim versionValue As Decimal = 0
        ' A prefix that is only "." would trim to an empty string, so parsing is skipped and the
        ' value stays 0.
        If charCount > 0 AndAlso Not version.Substring(0, charCount) = "." Then
            Decimal.TryParse(version.Substring(0, charCount).Trim("."c), Globalization.NumberStyles.Number, culture, versionValue)
        End If
        Return Tuple.Create(Of Decimal, String, String)(versionValue, version.Substring(charCount), version)
    End Function
    ''' <summary>
    ''' Resolves a board's XML in this order: the exact folder v&lt;firmwareID&gt;, then the nearest
    ''' version folder at or below the firmware's number, then the Trees root. The root is also used
    ''' when firmwareID is blank or the Trees folder is missing.
    ''' </summary>
    Private Function GetTreeFile(treeName As String, firmwareID As String) As String
        Dim treeFile As String = treeName & ".xml"
        Dim treeFileName As String
        firmwareID = firmwareID.Trim
        If firmwareID <> "" AndAlso Directory.Exists(TreesPath) Then
            ' For example, firmware "2.1b" and tree "Board" look first for Trees\v2.1b\Board.xml.
            treeFileName = Path.Combine(TreesPath, "v" & firmwareID) & "\" & treeFile
            If File.Exists(treeFileName) Then
                Return treeFileName
            Else
                Dim firmwareSplitted = SplitVersion(firmwareID)
                ' A firmware ID with no numeric prefix skips the nearest-version search and goes
                ' straight to the root.
                If firmwareSplitted.Item1 <> Decimal.Zero Then
                    ' retrieve all subfolders starting with 'v' (version folders)
                    Dim versionFolders As New List(Of Tuple(Of Decimal, String, String))()
                    For Each dir As String In Directory.GetDirectories(TreesPath)
                        Dim dirName As String = Path.GetFileName(dir)
                        ' Only folders starting with "v" or "V" are versions, and those whose
                        ' number parses to 0 are dropped.
                        If Not dirName.StartsWith("v", StringComparison.CurrentCultureIgnoreCase) Then
                            Continue For
                        End If
                        Dim versionSplitted = SplitVersion(dirName.Substring(1))
                        If versionSplitted.Item1 = Decimal.Zero Then
                            Continue For
                        End If
                        versionFolders.Add(versionSplitted)
                    Next

                    ' search the nearest previous revision
                    Dim sortedVersions = versionFolders.Where(Function(versionFolder) versionFolder.Item1 <= firmwareSplitted.Item1).OrderByDescending(Function(versionFolder) versionFolder.Item1).ThenByDescending(Function(versionFolder) versionFolder.Item2, StringComparer.CurrentCultureIgnoreCase).ToList()
                    For Each versionFolder In sortedVersions
                        ' Item3 holds the folder text after its first letter, so prefixing "v"
                        ' rebuilds the folder name to probe.
                        Dim versionPath As String = "v" & versionFolder.Item3
                        treeFileName = Path.Combine(TreesPath, versionPath) & "\" & treeFile
                        If File.Exists(treeFileName) Then
                            Return treeFileName
                        End If
                    Next
                End If
            End If
        End If
        ' The root file is returned even if it does not exist, so callers may receive a missing
        ' path.
        Return TreesPath & treeFile
    End Function

    ''' <summary>
    ''' Holds tree aliases in memory. SaveSettings refreshes and persists them, and LoadSettings
    ''' restores them unless asked to keep the current ones.
    ''' </summary>
    Public TreeAliases As New StringDictionary
    ''' <summary>
    ''' Encodes the pairs as a connection string, so DbConnectionStringBuilder quotes values
    ''' containing ';' or '=' and they round-trip through Deserialize. A Nothing dictionary stays
    ''' Nothing.
    ''' </summary>
    Private Function Serialize(dict As StringDictionary) As String
        If dict Is Nothing Then Return Nothing
        Dim result As New DbConnectionStringBuilder
        For Each key As String In dict.Keys
            result(key) = dict(key)
        Next
        Return result.ConnectionString
    End Function
    ''' <summary>
    ''' A Nothing input gives an empty dictionary. A malformed string makes the ConnectionString
    ''' setter throw, which reaches Roborun_Load's reset prompt when called from LoadSettings.
    ''' </summary>
    Private Function Deserialize(data As String) As StringDictionary
        Dim result As New StringDictionary()
        If data Is Nothing Then Return result
        Dim nextDict As New DbConnectionStringBuilder()
        nextDict.ConnectionString = data
        For Each key As String In nextDict.Keys
            result(key) = Convert.ToString(nextDict(key))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Copies the current UI state into My.Settings and writes everything with a single Save at the
    ''' end.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.StatupTabPage = tabMain.SelectedIndex
        My.Settings.ControllerAutoConfigure = chkControllerAutoConfigure.Checked
        My.Settings.RunCaptures = chartFeeder.GetCurrentChartConfig
        My.Settings.JoystickEnabled = chkEnableJoystick.Checked
        My.Settings.JoystickInvertX = joystickConfig.chkInvertX.Checked
        My.Settings.JoystickInvertY = joystickConfig.chkInvertY.Checked
        My.Settings.JoystickInvertRudder = joystickConfig.chkInvertRudder.Checked
        My.Settings.JoystickInvertThrottle = joystickConfig.chkInvertThrottle.Checked
        My.Settings.JoystickButtonToOutC = joystickConfig.chkButtonToOutC.Checked
        My.Settings.JoystickSlider1 = joystickConfig.ddlJoystickSlider1.SelectedIndex
        My.Settings.JoystickSlider2 = joystickConfig.ddlJoystickSlider2.SelectedIndex
        My.Settings.IsMotorMute = Me.chkR2S1Mute.Checked
        ' A missing key is stored as an empty string, which LoadSettings reads back as Nothing
        ' because it is not numeric.
        If lockKey IsNot Nothing Then
            My.Settings.DeviceUnlockKey = lockKey.Value.ToString()
        Else
            My.Settings.DeviceUnlockKey = ""
        End If

        ' Aliases are recomputed from the tree before serializing, so the saved string reflects
        ' the tree rather than any earlier TreeAliases value.
        TreeAliases = GetAliasesTree(True)
        My.Settings.TreeAliasesString = Serialize(TreeAliases)

        Dim outData As String = ""
        ' Each box adds one line followed by a newline, in lstOutData order. LoadSettings splits
        ' on the same newline and maps lines back by index.
        For Each lstData As TextBox In lstOutData
            outData &= lstData.Text & Environment.NewLine
        Next
        My.Settings.OutData = outData

        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Applies saved settings to the form. Any exception propagates to the caller, which in
    ''' Roborun_Load offers a reset.
    ''' </summary>
    Private Sub LoadSettings(Optional ignoreAliases As Boolean = False)
        ' Upgrade pulls settings from a previous install. The flag is cleared and saved so this
        ' happens only once.
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If

        'load default charts configuration if required
        If My.Settings.ApplyDefaultConfig Then
            ' The default chart configurations are applied only while ApplyDefaultConfig is set,
            ' and clearing and saving the flag limits this to a single application.
            chartFeeder.SetDefaultConfig(My.Settings.DefaultRunConfig, False)
            diagnosticsControl.Feeder.SetDefaultConfig(My.Settings.DefaultDiagConfig, True)
            My.Settings.ApplyDefaultConfig = False
            My.Settings.Save()
        End If

        ' A saved index beyond the current tab count falls back to the first tab; for example, a
        ' stored 5 with 4 tabs selects tab 0.
        If My.Settings.StatupTabPage < tabMain.TabCount Then
            tabMain.SelectedIndex = My.Settings.StatupTabPage
        Else
            tabMain.SelectedIndex = 0
        End If

        ' Auto-configure always starts unchecked, whatever SaveSettings stored.
        chkControllerAutoConfigure.Checked = False

        chartFeeder.SetCurrentChartConfig(My.Settings.RunCaptures)
        chkEnableJoystick.Checked = My.Settings.JoystickEnabled
        joystickConfig.chkInvertX.Checked = My.Settings.JoystickInvertX
        joystickConfig.chkInvertY.Checked = My.Settings.JoystickInvertY
        joystickConfig.chkInvertRudder.Checked = My.Settings.JoystickInvertRudder
        joystickConfig.chkInvertThrottle.Checked = My.Settings.JoystickInvertThrottle
        joystickConfig.chkButtonToOutC.Checked = My.Settings.JoystickButtonToOutC
        joystickConfig.ddlJoystickSlider1.SelectedIndex = My.Settings.JoystickSlider1
        joystickConfig.ddlJoystickSlider2.SelectedIndex = My.Settings.JoystickSlider2
        Me.chkR2S1Mute.Checked = My.Settings.IsMotorMute
        ' Only a numeric string restores the key. For example, "1234" becomes 1234, and the empty
        ' string saved for no key gives Nothing.
        If IsNumeric(My.Settings.DeviceUnlockKey.Trim) Then
            lockKey = CInt(Val(My.Settings.DeviceUnlockKey.Trim))
        Else
            lockKey = Nothing
        End If
        ' When ignoreAliases is True, the in-memory TreeAliases are kept.
        If Not ignoreAliases Then
            TreeAliases = Deserialize(My.Settings.TreeAliasesString)
        End If

        'load default out data
        Dim defaultOutData = If(My.Settings.OutData, "").Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        ' Lines map to boxes by index. Extra lines are ignored, and boxes without a line keep
        ' their text. A missing setting splits into one empty line, which clears only the first
        ' box.
        For i As Integer = 0 To lstOutData.Count - 1
            If i < defaultOutData.Length Then
                lstOutData(i).Text = defaultOutData(i).Trim
            End If
        Next

        ' The constant list stored in settings is added to the editor after everything else.
        LoadConstantList()

    End Sub

    Private maxLines As Integer = 200
    Private lastRunDataReceived As DateTime = DateTime.Now

    ''' <summary>
    ''' Every read and write of this buffer happens under SyncLock on it, so appends from device
    ''' events and drains by the timer never interleave.
    ''' </summary>
    Private sbLog As New StringBuilder
    Private emulatorProcess As Process = Nothing

    ''' <summary>
    ''' Only appends; writing to the viewer and the file is deferred to timerUpdateLog_Tick, which
    ''' batches text arriving between ticks.
    ''' </summary>
    Private Sub UpdateLog(text As String)
        SyncLock (sbLog)
            sbLog.Append(text)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Mirrors LogViewer1, which the constructor sets as its SourceLogViewer.
    ''' </summary>
    Private frmLogViewer As New LogViewerForm
    ''' <summary>
    ''' Returns early when nothing is buffered. Otherwise it strips null characters, sends the text
    ''' to the on-screen viewer and the console log file, and clears the buffer. Holding the lock
    ''' from ToString through Clear means text appended meanwhile waits rather than being lost.
    ''' </summary>
    Private Sub timerUpdateLog_Tick(sender As Object, e As EventArgs) Handles timerUpdateLog.Tick
        SyncLock (sbLog)
            If sbLog.Length = 0 Then
                Return
            End If
            sbLog.Replace(ControlChars.NullChar, "")
            Dim toAppend As String = sbLog.ToString()
            LogViewer1.Append(toAppend)
            FileUtility.AppendConsoleLog(toAppend)
            sbLog.Clear()
        End SyncLock
    End Sub

#End Region

    ''' <summary>
    ''' The constant list is registered before InitializeComponent, so that step must not rely on
    ''' any designer-created control.
    ''' </summary>
    Public Sub New()

        InitConstantList()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        syntaxEditor.HideInspectButton = False
        syntaxEditor.HideSimulateButton = False
        syntaxEditor.HideToDeviceButton = False
        syntaxEditor.HideToRemoteButton = False

        Me.DoubleBuffered = True

        ' This order fixes which saved OutData line each text box receives.
        lstOutData = New List(Of TextBox)({TxData1, TxData2, TxData3, TxData4, TxData5, TxData6, TxData7, TxData8, TxData9, TxData10})

        Me.chartFeeder.IsRecording = False

        ' The port list starts with only "Auto" selected.
        Me.ddlComPort.Items.Clear()
        Me.ddlComPort.Items.Add("Auto")
        Me.ddlComPort.SelectedIndex = 0


        ' Set Stream 1 Captions
        Dim motorCaptions As New System.Collections.Specialized.StringCollection() From {
        "AmpLim", "Stall", "LoopErr", "SafeStop", "FwdLim", "RevLim", "AmpTrig"
        }
        ' All three motor lists get the same seven captions.
        lstMotor1.SetCaptions(motorCaptions)
        lstMotor2.SetCaptions(motorCaptions)
        lstMotor3.SetCaptions(motorCaptions)

        frmLogViewer.SourceLogViewer = Me.LogViewer1

        ' In a testing environment, a DeviceEmulator.exe next to the application is started and
        ' given 200 ms before continuing. Roborun_FormClosed kills it.
        If IsTestingEnvironment Then
            Dim deviceEmulatorFile As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "DeviceEmulator.exe")
            If File.Exists(deviceEmulatorFile) Then
                emulatorProcess = Process.Start(deviceEmulatorFile)
                Application.DoEvents()
                Thread.Sleep(200)
                Dim activator As New Form
            End If
        End If

        ' The node dialog and diagnostics control both use this form's device instance.
        dlgSelectNode.Device = Me.device

        diagnosticsControl.SetDevice(Me.device)

    End Sub

    ''' <summary>
    ''' Squares every border corner of the tree and its nodes and removes the fill for selected,
    ''' hover, focused and disabled nodes. Invalidate then repaints the tree with the new style.
    ''' </summary>
    Public Sub SetTreeStyle(tree As LidorSystems.IntegralUI.Lists.TreeView)
        tree.FormatStyle.BorderCornerShape.TopLeft = CornerShape.Square
        tree.FormatStyle.BorderCornerShape.TopRight = CornerShape.Square
        tree.FormatStyle.BorderCornerShape.BottomLeft = CornerShape.Square
        tree.FormatStyle.BorderCornerShape.BottomRight = CornerShape.Square
        tree.NodeFormatStyle.BorderCornerShape.TopLeft = CornerShape.Square
        tree.NodeFormatStyle.BorderCornerShape.TopRight = CornerShape.Square
        tree.NodeFormatStyle.BorderCornerShape.BottomLeft = CornerShape.Square
        tree.NodeFormatStyle.BorderCornerShape.BottomRight = CornerShape.Square
        tree.SelectedNodeStyle.FillStyle = FillStyle.None
        tree.HoverNodeStyle.FillStyle = FillStyle.None
        tree.FocusedNodeStyle.FillStyle = FillStyle.None
        tree.DisabledNodeStyle.FillStyle = FillStyle.None
        tree.Invalidate()
    End Sub

#Region "Constants"

    ''' <summary>
    ''' Initializes built-in constant list
    ''' </summary>
    Private Sub InitConstantList()

        ' The list name comes from the VersionInfo assembly's major and minor version plus
        ' SubVersion; for example, version 2.1 with SubVersion "b" gives "v2.1b". The list is then
        ' added and activated with the given get/set enum values.
        Dim asmb As Reflection.Assembly = Reflection.Assembly.GetAssembly(GetType(VersionInfo))
        Dim ver As Version = asmb.GetName.Version
        Dim listName As String = String.Format("v{0}.{1}{2}", ver.Major, ver.Minor, VersionInfo.SubVersion)
        Evrelio.MicroBasic.Compiler.Common.CompilerHelper.AddAndActivateList(Of CompilerConstantGetSetConfig, CompilerConstantSetCommand, CompilerConstantGetValue)(
            listName,
            CompilerConstantGetSetConfig._EE,
            CompilerConstantSetCommand._VAR,
            CompilerConstantGetValue._VAR)
    End Sub

    Private constantsList As New Evrelio.MicroBasic.Compiler.Common.CompilerConstantsList("Unnamed")

    ''' <summary>
    ''' Loads constant list from settings file
    ''' </summary>
    Private Sub LoadConstantList()
        ' Parses the list from the settings XML, and only a list with a non-blank name is added to
        ' the editor.
        Dim loadedList As Evrelio.MicroBasic.Compiler.Common.CompilerConstantsList = Evrelio.MicroBasic.Compiler.Common.CompilerConstantsList.FromXmlString(My.Settings.ConstantsList)

        If Not String.IsNullOrWhiteSpace(loadedList.Name) Then
            syntaxEditor.AddConstantList(loadedList)
        End If
    End Sub


#End Region

#Region "Form"

    Private WithEvents frmProgress As New ProgressForm

    Private isDeviceLocked As Boolean = False
    Private lockKey As Integer? = Nothing
    Private dlgKey As Integer? = Nothing

    ''' <summary>
    ''' Sends "!EX", then blocks the calling thread for the given time, 500 ms by default.
    ''' </summary>
    Public Sub SetEmergency(Optional milliseconds As Integer = 500)
        device.SendCommand("!EX")
        Thread.Sleep(milliseconds)
    End Sub

    Public Sub ReleaseEmergency()
        ' Nothing is sent while the emergency button shows the "Stopped" image; otherwise "!MG" is
        ' sent.
        If btnEmergencyStop.ImageKey = "Stopped" Then Return
        device.SendCommand("!MG")
    End Sub

#End Region

#Region "Run tab : general"

    ' Map of gains words
    Private gainsLookup As New HashSet(Of String)({
        "Proportional Gain", "Integral Gain", "Differential Gain",
        "Flux Proportional Gain",
        "Flux Integral Gain",
        "Torque Proportional Gain",
        "Torque Integral Gain"})

    Private lastSliderSend As DateTime = DateTime.Now

#End Region

#Region "Sending commands"

#End Region

#Region "Variables monitoring"


#End Region

    Private deviceUID As Integer = 0

#Region "Updating connection status"

    ''' <summary>
    ''' Names of four characters or fewer get a "_" sort key so they list before longer ones. For
    ''' example, COM10, COM3 and COM4 display as "Found: COM3 COM4 COM10". Duplicate names collapse
    ''' to one entry.
    ''' </summary>
    Private Sub device_DeviceCheckStart(sender As Object, e As EventArgs) Handles device.DeviceCheckStart
        Dim sortedPorts As New SortedList(Of String, String)
        Dim sb As StringBuilder
        Dim portsText As String
        For Each portName As String In DeviceHelper.SerialPortNames
            If portName.Length > 4 Then
                sortedPorts(portName) = portName
            Else
                sortedPorts("_" & portName) = portName
            End If
        Next
        sb = New StringBuilder()
        sb.Append("Found:")
        For Each key As String In sortedPorts.Keys
            sb.Append(" ")
            sb.Append(sortedPorts(key))
        Next
        portsText = sb.ToString()
        ' An empty port set replaces the "Found:" text.
        If sortedPorts.Count = 0 Then portsText = "No COM Port Found"
        lblPortsList.Text = portsText
    End Sub

    ''' <summary>
    ''' Opening gets its own connecting message, and any other status shows the enum member's name
    ''' after the port name.
    ''' </summary>
    Private Sub device_DeviceComChecked(sender As Object, e As DeviceComCheckedEventArgs) Handles device.DeviceComChecked
        If e.PortStatus = ComPortStatus.Opening Then
            lblPortStatus.Text = "Connecting to " & e.PortName & "..."
        Else
            lblPortStatus.Text = e.PortName & " is " & e.PortStatus.ToString("G")
        End If
    End Sub

#End Region

    Private oldQueryString As String = ""

#Region "Form prepare, show and close"

    Private isInCalibration As Boolean = False

    Private logoNumClicks As Integer = 0

    Private lkLoadAliases As New Object()

    ' In being before any reply arrives: a board's tree loading replaces them.
    Private leftTreeListener As New TreeHelpers.TreeCommandListener
    Private rightTreeListener As New TreeHelpers.TreeCommandListener
    Private lastControlBoard As String = ""
    Private lastPowerBoard As String = ""
    Private changingBoard As Boolean = False
    Private objRevisionLock As New Object()
    Private prevTab As TabPage = Nothing
    Private lstOutData As List(Of TextBox)

    ''' <summary>
    ''' Sets up labels and the joystick, lists boards, applies settings, links send buttons and then
    ''' connects.
    ''' </summary>
    Private Sub Roborun_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.ProductName
        lblApplicationTitle.Text = My.Application.Info.Title
        lblRevision.Text = CStr(VersionInfo.GetVersionString())
        chartFeeder.SetChart(chartDevice)
        joystickConfig.RoborunForm = Me
        joystickConfig.StartJoystick()
        tabMain.TabPages.Remove(tpSdCard)
        lblPortsList.Text = ""
        lblPortStatus.Text = ""
        lblFID.Text = ""
        lblDeviceStatus.Text = "Disconnected"
        lblDeviceStatus.Image = My.Resources.LedResources.Black

        Dim boards As New List(Of String)
        ' The Trees folder must exist here, because Directory.GetDirectories raises otherwise.
        ' Root files are listed without a prefix, and each v* folder's files get "<folder>:"; for
        ' example, Trees\v2.1\Board.xml becomes "v2.1:Board". Names equal to the bare prefix, such
        ' as a file named ".xml", are dropped.
        Dim treeFolders As List(Of String) = Directory.GetDirectories(TreesPath, "v*").ToList()
        treeFolders.Insert(0, TreesPath)
        Dim isRootFolder As Boolean = True
        For Each treeFolder As String In treeFolders
            Dim prefix As String = Path.GetFileName(treeFolder) & ":"
            If isRootFolder Then
                prefix = ""
                isRootFolder = False
            End If
            Dim folderBoards As List(Of String) = Directory.GetFiles(treeFolder, "*.xml").Select(Function(boardFile) prefix & Path.GetFileNameWithoutExtension(boardFile)).Where(Function(boardName) boardName.Length > prefix.Length).OrderBy(Function(boardName) boardName).ToList()
            boards.AddRange(folderBoards)
        Next

        ' The unknown board is always the first entry, and the list can be changed only when
        ' working offline.
        ddlPowerBoard.Items.Clear()
        ddlPowerBoard.Items.Add(DeviceHelper.UnknownBoard)
        ddlPowerBoard.Items.AddRange(boards.ToArray())
        ddlPowerBoard.Enabled = chkWorkOffline.Checked
        ' The board starts as unknown on both sides before settings are applied.
        SetBoard(CStr(DeviceHelper.UnknownBoard), CStr(DeviceHelper.UnknownBoard), "", False)
        ' If loading fails, OK resets settings to defaults and loads again, while Cancel exits the
        ' application and skips the rest of Load.
        Try
            LoadSettings(False)
        Catch ex As Exception
            If MsgBoxResult.Ok = MsgBox("Unable to load configuration." & vbCrLf & "This will reset the setting.", MsgBoxStyle.OkCancel) Then
                My.Settings.Reset()
                My.Settings.Save()
                LoadSettings(False)
            Else
                Application.Exit()
                Return
            End If
        End Try

        ' Each send button's Tag holds the text box it sends from.
        SendButton1.Tag = TxData1
        SendButton2.Tag = TxData2
        SendButton3.Tag = TxData3
        SendButton4.Tag = TxData4
        SendButton5.Tag = TxData5
        SendButton6.Tag = TxData6
        SendButton7.Tag = TxData7
        SendButton8.Tag = TxData8
        SendButton9.Tag = TxData9
        SendButton10.Tag = TxData10
        btnSend1.Tag = txtSend1
        btnSend2.Tag = txtSend2
        btnSend3.Tag = txtSend3
        btnSend4.Tag = txtSend4
        btnSend5.Tag = txtSend5

        ' The device connects only when not working offline.
        If Not chkWorkOffline.Checked Then device.Connect()
        UpdateChartFeeder()
        ' The tab control is sized to fill the client area down to the status strip.
        tabMain.Height = ClientSize.Height - tabMain.Top - stripStatus.Height
    End Sub

    ''' <summary>
    ''' The flag is set before saving, then settings are saved and the device is disconnected. Kill
    ''' is wrapped in Try because emulatorProcess is Nothing unless the emulator was started, and
    ''' any exception is ignored.
    ''' </summary>
    Private Sub Roborun_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        isFormClosed = True
        SaveSettings()
        device.Disconnect()
        Try
            emulatorProcess.Kill()
        Catch ex As Exception
        End Try
    End Sub

#Region "Pinouts"

    Private frmPinout As TreeHelpers.PinoutForm = Nothing

#End Region

#End Region


#Region "Update monitoring view based on current commands"

    ' A script update is in progress.
    Private isScriptUpdate As Boolean = False

#End Region

    Private readingFileTaskLock As New Object()

    Private deletingErrorText As String = ""
    Private savingErrorText As String = ""

#Region "Receiving data"

    Private lastVariableRequestArgs As VariableRequestEventArgs = Nothing

    Private oldComSelection As String = ""

    ''' <summary>
    ''' Incoming data is only buffered here; timerUpdateLog_Tick writes it out.
    ''' </summary>
    Private Sub device_DeviceDataRead(sender As Object, e As DeviceDataReceivedEventArgs) Handles device.DeviceDataRead
        UpdateLog(e.Data)
    End Sub

#End Region

End Class
