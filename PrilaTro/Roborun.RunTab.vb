' Drives the Run tab and maintenance actions of the main form against a connected device. Slider 3
' takes input from its text box, step buttons and track bar, and joystick axes drive sliders 1 and
' 2. Timers poll the device and push the latest replies into the input lists and the chart feeder.
' The firmware and logic update actions disconnect the device, run a modal dialog, then reconnect
' it. The isInCalibration and isScriptUpdate flags pause the polling timers, and the chart
' feeder's query string decides when the data stream is requested again.
#Region "Imports"

Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

Imports LidorSystems
Imports LidorSystems.IntegralUI
Imports LidorSystems.IntegralUI.Lists
Imports LidorSystems.IntegralUI.Menus
Imports LidorSystems.IntegralUI.Tabs

Imports PrilaTro.ChartHelpers
Imports PrilaTro.DeviceHelpers
Imports PrilaTro.TreeDesigner
Imports PrilaTro.TreeDesigner.TreeContainer
Imports PrilaTro.TreeDesigner.UserControls
Imports PrilaTro.TreeDesigner.DataHelper
Imports PrilaTro.TreeHelpers
Imports PrilaTro.TreeHelpers.TreeHelper
Imports PrilaTro.TreeHelpers.TreeManagerHelper
Imports PrilaTro.TreeHelpers.ConfigControlData
Imports PrilaTro.TreeHelpers.Controls

#End Region

Partial Public Class Roborun
	Inherits System.Windows.Forms.Form
	Implements IRangeEditorSupport

#Region "Module variables and constants"

	''' <summary>
	''' Stripped from the front of the firmware label text before the ID is passed to the USB
	''' loader.
	''' </summary>
	Private Const firmwarePrefix As String = "Firmware ID: "

	''' <summary>
	''' Compared against DeviceHelper.UnknownBoard to gate calibration and alias generation, and
	''' used with a trailing "/" as the prefix of this board's alias keys.
	''' </summary>
	Private ControlBoardType As String
	''' <summary>
	''' While this equals DeviceHelper.UnknownBoard, timerCheckDataStream never requests the data
	''' stream again.
	''' </summary>
	Private PowerBoardType As String
	''' <summary>
	''' Supplies the calibration parameters handed to the calibration form.
	''' </summary>
	Private powerBoardConfig As TreeConfig

	''' <summary>
	''' Nullable cache so the machine name is read and compared only on first access.
	''' </summary>
	Private _isTestingEnvironment As Boolean?
	''' <summary>
	''' True when the uppercased machine name equals a fixed value; then the motor command timer
	''' stops resending slider commands.
	''' </summary>
	Public ReadOnly Property IsTestingEnvironment As Boolean
		Get
			If IsNothing(_isTestingEnvironment) Then
				_isTestingEnvironment = My.Computer.Name.ToUpper = "-IP700"
			End If
			Return _isTestingEnvironment.Value
		End Get
	End Property

#End Region

#Region "Controls"

	Friend WithEvents treeControlBoard As LidorSystems.IntegralUI.Lists.TreeView
	Friend WithEvents tabMain As System.Windows.Forms.TabControl
	Friend WithEvents TabRun As System.Windows.Forms.TabPage
	Friend WithEvents device As DeviceHelpers.RoboRunDevice

#End Region

#Region "Board Loading"

	''' <summary>
	''' A right click opens the license dialog. Five left clicks in a row on the Run tab with a
	''' known control board open calibration; any other condition resets the counter. Example: four
	''' clicks, a tab switch, then one click leaves the counter at 0, not 5.
	''' </summary>
	Private Sub LogoBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoBox.Click

		' The click arguments are read as mouse arguments to tell which button was pressed.
		Dim mouseArgs = CType(e, System.Windows.Forms.MouseEventArgs)
		If mouseArgs.Button = Windows.Forms.MouseButtons.Right Then
			logoNumClicks = 0
			Dim field = New RoboLicense.LicenseDialog(RoboLicense.AppFeatures.AdminAccess)
			field.ShowDialog(Me)
			Return
		End If

		If Not tabMain.SelectedTab Is TabRun Then
			logoNumClicks = 0
			Return
		End If

		If ControlBoardType = DeviceHelper.UnknownBoard Then
			logoNumClicks = 0
			Return
		End If

		logoNumClicks += 1
		If logoNumClicks < 5 Then
			Return
		End If

		logoNumClicks = 0

		Dim f = New CalibrationForm
		' Set for the whole modal dialog so the polling timers skip their work while calibration
		' uses the device.
		isInCalibration = True

		f.Device = device
		f.NumChannels = lstAnalogInputs.Items.Count
		f.SetCalibrationParams(powerBoardConfig.CalibrationParameters)
		f.ShowDialog(Me)

		isInCalibration = False
		' Forces a full refresh of the Run and Diagnostics tabs once calibration has closed.
		UpdateRunAndDiagTabs(True)
	End Sub

#End Region

#Region "Run Tab"

#Region "Motor Commands"

	''' <summary>
	''' Valid text moves slider 2. Text that does not parse, such as "abc", is replaced by the
	''' slider's current value.
	''' </summary>
	Private Sub txtR2S2ValueUpdate()
		Dim value As Integer
		If Integer.TryParse(txtR2S2Value.Text, value) Then
			SetSlider2Value(value, True, False)
		Else
			txtR2S2Value.Text = trkR2S2.Value.ToString()
		End If
	End Sub

	Private Sub txtR2S2Value_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S2Value.Enter
		txtR2S2Value.SelectAll()
	End Sub

	Private Sub txtR2S2Value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S2Value.Leave
		txtR2S2ValueUpdate()
	End Sub

	Private Sub txtR2S2Value_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtR2S2Value.KeyPress
		' Enter commits the text. Marking the key handled keeps the carriage return from reaching
		' the text box.
		If e.KeyChar = vbCr Then
			txtR2S2ValueUpdate()
			txtR2S2Value.SelectAll()
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Clamps to the track range: with Maximum 1000, a value of 1200 becomes 1000. With Join
	''' checked, it mirrors the value onto sliders 1 and 2, passing isJoin True so they do not
	''' mirror back into this slider.
	''' </summary>
	Private Sub SetSlider3Value(ByVal value As Integer, ByVal sendCommand As Boolean, Optional ByVal isJoin As Boolean = False)
		If value > trkR2S3.Maximum Then
			value = trkR2S3.Maximum
		End If
		If value < trkR2S3.Minimum Then
			value = trkR2S3.Minimum
		End If

		trkR2S3.Value = value
		txtR2S3Value.Text = value.ToString()

		If Not isJoin And chkJoin.Checked Then
			SetSliderValue(value, sendCommand, True)
			SetSlider2Value(value, sendCommand, True)
		End If

		If sendCommand Then
			SendSliderCommand(False)
		End If
	End Sub

	''' <summary>
	''' Steps only when not already at the limit. Overshoot is clamped: Value 950, LargeChange 100,
	''' Maximum 1000 gives 1050, stored as 1000.
	''' </summary>
	Private Sub btnR2S3MinusMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S3MinusMinus.Click
		If trkR2S3.Value > trkR2S3.Minimum Then
			SetSlider3Value(trkR2S3.Value - trkR2S3.LargeChange, True)
		End If
	End Sub

	Private Sub btnR2S3Minus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S3Minus.Click
		If trkR2S3.Value > trkR2S3.Minimum Then
			SetSlider3Value(trkR2S3.Value - trkR2S3.SmallChange, True)
		End If
	End Sub

	Private Sub btnR2S3PlusPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S3PlusPlus.Click
		If trkR2S3.Value < trkR2S3.Maximum Then
			SetSlider3Value(trkR2S3.Value + trkR2S3.LargeChange, True)
		End If
	End Sub

	Private Sub btnR2S3Plus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S3Plus.Click
		If trkR2S3.Value < trkR2S3.Maximum Then
			SetSlider3Value(trkR2S3.Value + trkR2S3.SmallChange, True)
		End If
	End Sub

	''' <summary>
	''' Zero also goes through the clamp, so a range that excludes 0 stops at the nearest bound.
	''' </summary>
	Private Sub btnR2S3Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR2S3Stop.Click
		SetSlider3Value(0, True)
	End Sub

	Private Sub trkR2S3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkR2S3.Scroll
		SetSlider3Value(trkR2S3.Value, True)
	End Sub

	Private Sub txtR2S3ValueUpdate()
		Dim value As Integer
		If Integer.TryParse(txtR2S3Value.Text, value) Then
			SetSlider3Value(value, True)
		Else
			txtR2S3Value.Text = trkR2S3.Value.ToString()
		End If
	End Sub

	Private Sub txtR2S3Value_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S3Value.Enter
		txtR2S3Value.SelectAll()
	End Sub

	Private Sub txtR2S3Value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtR2S3Value.Leave
		txtR2S3ValueUpdate()
	End Sub

	Private Sub txtR2S3Value_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtR2S3Value.KeyPress
		If e.KeyChar = vbCr Then
			txtR2S3ValueUpdate()
			txtR2S3Value.SelectAll()
			e.Handled = True
		End If
	End Sub

#End Region

#Region "Timers"

	''' <summary>
	''' Resends the current slider command on every tick, except on the testing machine.
	''' </summary>
	Private Sub timerMotorCommand_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerMotorCommand.Tick
		If IsTestingEnvironment Then
			Return
		End If
		SendSliderCommand(False)
	End Sub

#End Region

#Region "Joystick Configuration"

	''' <summary>
	''' Keeps a single joystick configuration window, bringing it forward if it is already shown.
	''' </summary>
	Private Sub btnConfigJoystick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigJoystick.Click
		If joystickConfig.Visible Then
			joystickConfig.Focus()
		Else
			joystickConfig.Show(Me)
		End If
	End Sub

	''' <summary>
	''' An axis is matched to a slider by comparing its enum value with the selected index of that
	''' slider's dropdown. The value check skips commands when the slider already holds the value.
	''' </summary>
	Private Sub joystickConfig_AdjustedPosChanged(ByVal posType As JoystickPositionType, ByVal value As Integer) Handles joystickConfig.AdjustedPosChanged
		If CInt(posType) = joystickConfig.ddlJoystickSlider1.SelectedIndex Then
			If chkEnableJoystick.Checked AndAlso trkR2S1.Enabled AndAlso trkR2S1.Value <> value Then
				SetSliderValue(value, True, False)
			End If
		End If

		If CInt(posType) = joystickConfig.ddlJoystickSlider2.SelectedIndex Then
			' Slider 2 is not driven directly by the joystick while Join is checked.
			If Not chkJoin.Checked AndAlso chkEnableJoystick.Checked AndAlso trkR2S2.Enabled AndAlso trkR2S2.Value <> value Then
				SetSlider2Value(value, True, False)
			End If
		End If
	End Sub

#End Region

#Region "Update Firmware"

	Private Sub btnUpdateFirmware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateFirmware.Click
		Dim f = New frmUpdateFirmware()
		f.RoborunForm = Me

		' The device stays disconnected for the whole modal dialog and is reconnected once it
		' closes.
		isUpdatingFirmware = True
		device.Disconnect()

		f.ShowDialog(Me)

		isUpdatingFirmware = False
		device.Connect()
	End Sub

	''' <summary>
	''' Sends "?UID" up to five times. After each send it checks deviceUID twice at 100 ms
	''' intervals, pumping messages between checks, so the wait is about one second at most. It
	''' returns whatever deviceUID holds at the end.
	''' </summary>
	Private Function GetUID() As Integer
		deviceUID = Nothing
		For i As Integer = 1 To 5
			device.SendCommand("?UID")
			Thread.Sleep(100)
			Application.DoEvents()
			If (deviceUID <> Nothing) Then Return deviceUID
			Thread.Sleep(100)
			Application.DoEvents()
			If (deviceUID <> Nothing) Then Return deviceUID
		Next
		Return deviceUID
	End Function

	Private Sub btnUpdateFirmwareUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateFirmwareUSB.Click
		Dim applicationFile As New IO.FileInfo(Application.ExecutablePath)
		' The setting may contain %ApplicationPath%, which is replaced with the executable's
		' directory.
		Dim dfuLoaderPath = My.Settings.DFULoaderPath.Replace("%ApplicationPath%", applicationFile.DirectoryName)
		If Not File.Exists(dfuLoaderPath) Then
			MsgBox("The DFULoader utility not found:" + vbCrLf + dfuLoaderPath)
			Return
		End If
		If Not MsgBoxResult.Ok = MsgBox("The controller will now restart in USB Device Firmware Updgrade (DFU) mode." & vbCrLf & "The DFULoader utility will launch automatically to perform the update.", MsgBoxStyle.OkCancel) Then
			Return
		End If
		' The UID is read before the DFU command, which restarts the controller, then 500 ms pass
		' before the loader starts.
		Dim uid = GetUID()
		device.SendCommand("%dfu 321654987")
		Thread.Sleep(500)
		Dim p As New System.Diagnostics.Process()
		p.StartInfo.FileName = dfuLoaderPath
		p.StartInfo.Arguments = "-uid " & uid
		' Example: label text `Firmware ID: Rev 2 "x"` loses its prefix, spaces become `_`, then
		' the regex turns any whitespace or double quote into `_`, giving `Rev_2__x_` as one
		' argument token.
		Dim fwid As String = lblFID.Text
		If fwid.StartsWith(firmwarePrefix) Then
			fwid = fwid.Substring(firmwarePrefix.Count()).Replace(" ", "_")
		End If
		If Not String.IsNullOrWhiteSpace(fwid) Then
			fwid = System.Text.RegularExpressions.Regex.Replace(fwid, "[\s""]", "_")
			p.StartInfo.Arguments &= " -fid " & fwid
		End If
		' Starts the loader executable directly with the built arguments, in a visible window.
		p.StartInfo.UseShellExecute = False
		p.StartInfo.CreateNoWindow = False
		p.Start()
	End Sub

#End Region

#Region "Update Logic"

	''' <summary>
	''' Differs from the power logic update only in title, file prefix "C", error text and Num 2.
	''' After reconnecting it sends ESC plus carriage return twice, 50 ms apart.
	''' </summary>
	Private Sub btnUpdateControllerLogic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateControllerLogic.Click
		If Not MsgBoxResult.Ok = MsgBox("Make sure that the controller is powered solely via the Power Control connection", MsgBoxStyle.OkCancel) Then
			Return
		End If

		' The port must be read before disconnecting, because its name is passed to the dialog.
		If device.CurrentPort Is Nothing Then
			'Not Connected
			MsgBox("Device not connected.")
			Return
		End If

		Dim f = New frmUpdateLogic()
		f.RoborunForm = Me
		f.Text = "Update Controller Logic"
		f.FilePrefix = "C"
		f.ErrorMessage = "Invalid Control Logic update file."
		f.DevicePortName = device.CurrentPort.PortName
		f.Num = 2
		isUpdatingFirmware = True
		device.Disconnect()
		f.ShowDialog(Me)
		isUpdatingFirmware = False
		device.Connect()
		Thread.Sleep(50)
		device.SendCommand(Chr(27) & vbCr)
		Thread.Sleep(50)
		device.SendCommand(Chr(27) & vbCr)
	End Sub

	''' <summary>
	''' Same sequence as the controller logic update, with prefix "P" and Num 1. This one also
	''' disables its button when no port is open.
	''' </summary>
	Private Sub btnUpdatePowerLogic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdatePowerLogic.Click
		If Not MsgBoxResult.Ok = MsgBox("Make sure that the controller is powered solely via the Power Control connection", MsgBoxStyle.OkCancel) Then
			Return
		End If

		If device.CurrentPort Is Nothing Then
			'Not Connected
			btnUpdatePowerLogic.Enabled = False
			MsgBox("Device not connected.")
			Return
		End If

		Dim f = New frmUpdateLogic()
		f.RoborunForm = Me
		f.Text = "Update Controller Model Logic"
		f.FilePrefix = "P"
		f.ErrorMessage = "Invalid Controller Model Logic update file."
		f.DevicePortName = device.CurrentPort.PortName
		f.Num = 1
		isUpdatingFirmware = True
		device.Disconnect()
		f.ShowDialog(Me)
		isUpdatingFirmware = False
		device.Connect()
		Thread.Sleep(50)
		device.SendCommand(Chr(27) & vbCr)
		Thread.Sleep(50)
		device.SendCommand(Chr(27) & vbCr)
	End Sub

#End Region

#Region "Timers"

	''' <summary>
	''' Sends a "?trn" query on each tick.
	''' </summary>
	Private Sub timerCheckController_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCheckController.Tick
		device.SendCommand("?trn")
	End Sub

	''' <summary>
	''' Each checked category pops the latest reply for its key, clears the queue, and splits it on
	''' ":" into nullable integers. Missing values show in grey.
	''' </summary>
	Private Sub timerDInOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerDInOut.Tick

		Dim splitArgs As New List(Of System.Nullable(Of Int32))()
		Dim splitString As String = ":"
		Dim list As System.Collections.Generic.List(Of TreeDesigner.UserControls.LabeledTextBox)

		' Skipped while calibration or a script update owns the device.
		If isInCalibration OrElse isScriptUpdate Then
			Return
		End If

		SuspendLayout()

		If chkAnalogInputs.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("AI"), splitString)
			list = lstAnalogInputs.Items
			' Stops at whichever runs out first, replies or boxes. Example: if "12::7" parses to
			' 12, no value, 7, box 2 shows empty text on the Control colour and boxes past the
			' third keep their old text.
			For n As Integer = 0 To splitArgs.Count() - 1
				If n = list.Count Then
					Exit For
				End If
				list(n).Value = splitArgs(n).ToString()
				If splitArgs(n).HasValue Then
					list(n).TextBox.BackColor = Color.White
				Else
					list(n).TextBox.BackColor = SystemColors.Control
				End If
			Next
		End If

		If chkPulseInputs.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("PI"), splitString)
			list = lstPulseInputs.Items
			For n As Integer = 0 To splitArgs.Count() - 1
				If n = list.Count Then
					Exit For
				End If
				list(n).Value = splitArgs(n).ToString()
				If splitArgs(n).HasValue Then
					list(n).TextBox.BackColor = Color.White
				Else
					list(n).TextBox.BackColor = SystemColors.Control
				End If
			Next
		End If

		If chkDigitalInputs.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("D"), splitString)
			' Only the first value of the reply is used, and only when it is present.
			If splitArgs.Count > 0 AndAlso splitArgs(0).HasValue Then
				lstDigitalInputs.Value = splitArgs(0).Value
			End If
		End If

		If chkDigitalOutputs.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("DO"), splitString)
			If splitArgs.Count > 0 AndAlso splitArgs(0).HasValue Then
				lstDigitalOutputs.Value = splitArgs(0).Value
			End If
		End If

		If chkStatus.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("FS"), splitString)
			If splitArgs.Count > 0 AndAlso splitArgs(0).HasValue Then
				lstStatus.Value = splitArgs(0).Value
			End If
		End If

		If chkMotorStatus.Checked Then
			' Up to three motor values are applied, each only when present.
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("FM"), splitString)
			If splitArgs.Count > 0 AndAlso splitArgs(0).HasValue Then
				lstMotor1.Value = splitArgs(0).Value
			End If

			If splitArgs.Count > 1 AndAlso splitArgs(1).HasValue Then
				lstMotor2.Value = splitArgs(1).Value
			End If

			If splitArgs.Count > 2 AndAlso splitArgs(2).HasValue Then
				lstMotor3.Value = splitArgs(2).Value
			End If
		End If

		If chkFault.Checked Then
			splitArgs = TreeHelper.SplitIntegerArgs(device.PopLastCommandAndClear("FF"), splitString)
			If splitArgs.Count > 0 AndAlso splitArgs(0).HasValue Then
				lstFault.Value = splitArgs(0).Value
			End If
		End If

		ResumeLayout()

		' Flushed after every tick, including ticks where all categories are unchecked.
		chartFeeder.Flush()

	End Sub

	''' <summary>
	''' Asks for the data stream again when the query string has changed or more than one second has
	''' passed since the last run data. Example: same query, last data 1.5 s ago, refreshes. It
	''' skips while offline, with an unknown power board, or with an empty query.
	''' </summary>
	Private Sub timerCheckDataStream_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerCheckDataStream.Tick

		If isInCalibration OrElse isScriptUpdate Then
			Return
		End If

		If chkWorkOffline.Checked Then
			Return
		End If

		If PowerBoardType = DeviceHelper.UnknownBoard Then
			Return
		End If

		If chartFeeder.QueryString = "" Then
			Return
		End If

		If chartFeeder.QueryString = oldQueryString AndAlso DateTime.Now.Subtract(lastRunDataReceived).TotalSeconds <= 1 Then
			Return
		End If

		UpdateRunAndDiagTabs(True)

		' Remembered after the refresh so the next tick can detect a change.
		oldQueryString = chartFeeder.QueryString

	End Sub

#End Region

#Region "Live Input Interface"

	''' <summary>
	''' Returns every buffered reply for analog or pulse inputs and clears them. Any other editor
	''' type throws.
	''' </summary>
	Public Function GetLiveInput(ByVal rangeEditorType As RangeEditorType) As String() Implements IRangeEditorSupport.GetLiveInput
		Select Case rangeEditorType
			Case RangeEditorType.AIN
				Return device.PopAllCommandsAndClear("AI")
			Case RangeEditorType.PIN
				Return device.PopAllCommandsAndClear("PI")
		End Select
		Throw New ArgumentException("Invalid range editor type.")
	End Function

	Public Sub SendCommand(ByVal command As String) Implements IRangeEditorSupport.SendCommand
		device.SendCommand(command)
	End Sub

#End Region

#Region ""

	''' <summary>
	''' The input boxes are read-only because the polling timer fills them.
	''' </summary>
	Private Sub lstInputs_ItemsInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAnalogInputs.ItemsInit, lstPulseInputs.ItemsInit
		Dim input = CType(sender, TextBoxList)
		For Each li In input.Items
			li.TextBox.ReadOnly = True
		Next
	End Sub

	Private Sub lstDigitalOutputs_ItemsInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDigitalOutputs.ItemsInit
		Dim dot As LedIndicatorList = CType(sender, LedIndicatorList)
		For Each li As LedIndicator In dot.Items
			li.OnColor = LedColors.Green
			li.UseHandCursor = True
			' A click handler is added to each LED every time the list raises ItemsInit.
			AddHandler li.LedClick, AddressOf LedItem_LedClick
		Next
	End Sub

	''' <summary>
	''' The LED's position plus one is the output number. Example: the third LED while Off sends
	''' "!D1 3" and turns On. The state changes locally without waiting for a reply, and other
	''' states are ignored.
	''' </summary>
	Private Sub LedItem_LedClick(ByVal sender As Object, ByVal e As EventArgs)
		If device.CurrentPort Is Nothing OrElse chkWorkOffline.Checked Then
			Return
		End If
		Dim ledi = CType(sender, LedIndicator)
		Dim index As Integer = lstDigitalOutputs.Items.IndexOf(ledi) + 1
		If ledi.State = LedStates.Off Then
			device.SendCommand("!D1 " & index)
			ledi.State = LedStates.On
		ElseIf ledi.State = LedStates.On Then
			device.SendCommand("!D0 " & index)
			ledi.State = LedStates.Off
		End If
	End Sub

	Private Sub btnEmergencyStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmergencyStop.Click

		' The image key doubles as the stop state: Ready sends "!EX", and releasing sends "!MG"
		' only after confirmation.
		If btnEmergencyStop.ImageKey = "Ready" Then
			device.SendCommand("!EX")
			btnEmergencyStop.ImageKey = "Stopped"
		Else
			If MsgBox("Make sure that you have eliminated any fault condition. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				device.SendCommand("!MG")
				btnEmergencyStop.ImageKey = "Ready"
			End If
		End If

	End Sub

	Private Sub btnRestoreFactoryDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreFactoryDefaults.Click

		If Not (MsgBoxResult.Ok = MsgBox("This will restore the factory default configuration, reset the Roborun configuration trees, and clear your I/O label definitions.", MsgBoxStyle.OkCancel)) Then
			Return
		End If

		' Force a reload of the board's tree aliases
		Dim boardStart As String = ControlBoardType & "/"

		' Keys are copied to a list first because entries are modified inside the loop. Prefix
		' matching ignores case.
		For Each k In TreeAliases.Keys.OfType(Of String).ToList()
			If k.StartsWith(boardStart, StringComparison.CurrentCultureIgnoreCase) Then
				TreeAliases(k) = ""
			End If
		Next
		LoadAliases()

		' Finally makes sure the emergency state is released even if sending the reset throws.
		Try
			SetEmergency(500)
			device.SendCommand("%eerst 321654987")
			Thread.Sleep(50)
		Finally
			ReleaseEmergency()
		End Try

		' if successfully reset, dump stale user settings
		My.Settings.StatupTabPage = 0
		My.Settings.TreeAliasesString = Nothing
		My.Settings.Save()
		' Afterwards an offline session rebuilds the offline board; otherwise the device goes
		' through a disconnect and reconnect.
		LoadSettings(True)
		If chkWorkOffline.Checked Then
			SetOfflineBoard()
		Else
			isUpdatingFirmware = True
			device.Disconnect()
			isUpdatingFirmware = False
			device.Connect()
		End If

	End Sub

	''' <summary>
	''' Copies every checkbox onto the chart feeder, then rebuilds the query string that
	''' timerCheckDataStream compares.
	''' </summary>
	Private Sub UpdateChartFeeder()
		chartFeeder.ShowStatusFlag = chkStatus.Checked
		chartFeeder.ShowMotorStatusFlag = chkMotorStatus.Checked
		chartFeeder.ShowFaultFlag = chkFault.Checked
		chartFeeder.ShowDigitalInputs = chkDigitalInputs.Checked
		chartFeeder.ShowDigitalOutputs = chkDigitalOutputs.Checked
		chartFeeder.ShowAnalogInputs = chkAnalogInputs.Checked
		chartFeeder.ShowPulseInputs = chkPulseInputs.Checked
		chartFeeder.UpdateQueryString()
	End Sub

	''' <summary>
	''' Shared by all category checkboxes. After refreshing the feeder, unchecked categories are
	''' blanked or zeroed so no stale values remain on screen.
	''' </summary>
	Private Sub chkChartFeeder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFault.CheckedChanged, chkStatus.CheckedChanged, chkDigitalOutputs.CheckedChanged, chkDigitalInputs.CheckedChanged, chkAnalogInputs.CheckedChanged, chkPulseInputs.CheckedChanged, chkMotorStatus.CheckedChanged

		UpdateChartFeeder()
		UpdateRunAndDiagTabs(False)

		If Not chkStatus.Checked Then
			lstStatus.Value = 0
		End If

		If Not chkMotorStatus.Checked Then
			lstMotor1.Value = 0
			lstMotor2.Value = 0
			lstMotor3.Value = 0
		End If

		If Not chkFault.Checked Then
			lstFault.Value = 0
		End If

		If Not chkDigitalInputs.Checked Then
			lstDigitalInputs.Value = 0
		End If

		If Not chkDigitalOutputs.Checked Then
			For Each dout As LedIndicator In lstDigitalOutputs.Items
				dout.State = LedStates.Off
			Next
		End If

		If Not chkAnalogInputs.Checked Then
			For Each li As TreeDesigner.UserControls.LabeledTextBox In lstAnalogInputs.Items
				li.Value = ""
			Next
		End If

		If Not chkPulseInputs.Checked Then
			For Each li As TreeDesigner.UserControls.LabeledTextBox In lstPulseInputs.Items
				li.Value = ""
			Next
		End If

	End Sub

#End Region

#End Region

#Region "Setup Tab"

	''' <summary>
	''' With no known board, it returns TreeAliases itself rather than a copy. Otherwise it copies
	''' every alias, then overwrites this board's keys from the tree as board, "/", type and 1-based
	''' index. Example: board "X", third analog input node gives "X/AIn3".
	''' </summary>
	Private Function GetAliasesTree(ByVal markUnchanged As Boolean) As StringDictionary

		If ControlBoardType Is Nothing OrElse ControlBoardType = DeviceHelper.UnknownBoard Then
			Return TreeAliases
		End If

		Dim boardAliases As New StringDictionary()
		For Each k As String In TreeAliases.Keys
			boardAliases(k) = TreeAliases(k)
		Next

		' Get the aliases for this board number
		Dim boardStart As String = ControlBoardType & "/"
		Dim commandType As String = ""
		Dim key As String = ""
		' The lock serialises access to the tree, and painting and updates are suspended while its
		' nodes are read.
		SyncLock lkLoadAliases
			treeControlBoard.SuspendLayout()
			treeControlBoard.SuspendPaint()
			treeControlBoard.SuspendUpdate()
			For Each n As LidorSystems.IntegralUI.Lists.TreeNode In treeControlBoard.Nodes
				commandType = String.Empty
				' Top-level node text is trimmed and compared in lower case. Nodes other than the
				' four I/O groups add no keys.
				Select Case n.Text.Trim().ToLower()
					Case "digital inputs"
						commandType = "DIn"
					Case "digital outputs"
						commandType = "DOut"
					Case "analog inputs"
						commandType = "AIn"
					Case "pulse inputs"
						commandType = "PIn"
				End Select
				If Not commandType = String.Empty Then ' Generate settings for each item
					For i As Integer = 1 To n.Nodes.Count()
						key = boardStart & commandType & i.ToString()
						boardAliases(key) = GetNodeStringValue(n.Nodes(i - 1))
						' When requested, each read node's change flag is cleared so later edits
						' start from a clean state.
						If markUnchanged Then
							SetNodeChanged(n.Nodes(i - 1), False)
						End If
					Next
				End If
			Next
			treeControlBoard.ResumeLayout()
			treeControlBoard.ResumePaint()
			treeControlBoard.ResumeUpdate()
		End SyncLock

		Return boardAliases

	End Function

#End Region

End Class
