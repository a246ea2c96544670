' Implements part of the main form: saving files from the device's SD card, showing script
' variable values, choosing the connection port, and several small button and key handlers. In the
' SD card save, the file viewer's request opens a progress dialog, which runs a background worker.
' The worker swaps the form's normal device-command handler for a temporary one, sends one read
' command per file, polls the collected reply, and writes each file to disk. The worker hands its
' error text back through the shared savingErrorText field and its saved-file list through the
' worker result. The script hint is split across two steps: a variable request stores its
' arguments in lastVariableRequestArgs, and the later MBV/MBB reply is formatted from them.
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.ComponentModel
Imports PrilaTro.TreeDesigner
Imports PrilaTro.DeviceHelpers
Imports Evrelio.MicroBasic

Partial Public Class Roborun
    Inherits System.Windows.Forms.Form
    Implements PrilaTro.TreeHelpers.Controls.IRangeEditorSupport

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents treePowerBoard As LidorSystems.IntegralUI.Lists.TreeView
    Friend WithEvents TxData6 As System.Windows.Forms.TextBox
    Friend WithEvents TxData5 As System.Windows.Forms.TextBox
    Friend WithEvents TxData4 As System.Windows.Forms.TextBox
    Friend WithEvents TxData3 As System.Windows.Forms.TextBox
    Friend WithEvents TxData2 As System.Windows.Forms.TextBox
    Friend WithEvents TxData1 As System.Windows.Forms.TextBox
    Friend WithEvents TxData8 As System.Windows.Forms.TextBox
    Friend WithEvents TxData7 As System.Windows.Forms.TextBox

#Region " Reading SD Card Files "

    ''' <summary>
    ''' The request list holds the destination folder first, then the device file names. The saving
    ''' work runs in savingTask_TaskPerforming through the dialog. An Abort result means the worker
    ''' raised an error, so only that error's message is shown.
    ''' </summary>
    Private Sub fileViewer_FilesSaveRequest(ByVal sender As Object, ByVal e As RequestEventArgs(Of List(Of String))) Handles fileViewer.FilesSaveRequest
        'Create the task dialog:
        Dim savingTask As New TreeDesigner.ProcessingDialog(True, False)
        AddHandler savingTask.TaskPerforming, AddressOf savingTask_TaskPerforming
        Dim originalList As List(Of String) = e.Data
        savingErrorText = ""

        Dim result As DialogResult =
            savingTask.PerformTask(Me,
                e.Data, "Saving Files...", "SD Card")

        If result = Windows.Forms.DialogResult.Abort Then
            MsgBox("An error occurred while saving files." & vbCrLf &
            savingTask.WorkerError.Message)
        Else
            'The files were saved from the SD card and stored in savingTask.WorkerResult
            Dim files As List(Of String) = CType(savingTask.WorkerResult, List(Of String))

            ' The folder entry is not a file, so the failure count is the list size minus one
            ' minus the saved count. For example, a folder plus 5 files with 3 saved gives 6 > 4,
            ' which reports 2 failures.
            If originalList.Count > (files.Count + 1) Then
                MsgBox(
                    String.Format("Failed to save the following {0} files:{1}{2}",
                        originalList.Count - files.Count - 1, Environment.NewLine, savingErrorText))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the dialog's background thread. Files are read one after another, and a failure on
    ''' one file is recorded without stopping the rest. The result is the list of device file names
    ''' that were written to disk.
    ''' </summary>
    Private Sub savingTask_TaskPerforming(ByVal task As BackgroundTask, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'This is the save action running in the background
        Dim completedResponse As String = "" 'This holds the response of the read command
        Dim savedFiles As New List(Of String) 'This holds the IDs of the files that were successfully saved

        Dim errorBuilder As New System.Text.StringBuilder 'This holds the errors that probably occurred
        Dim responseData As New System.Text.StringBuilder 'This holds the response to the read command
        Dim requestCommand As String = "%%%%%%%"
        Dim handler As DeviceCommandHandler = Nothing

        'The Files to save, first item is the save folder.
        Dim files As List(Of String) = CType(e.Argument, List(Of String))
        Dim saveFolder As String = files(0)

        savingErrorText = ""

        'Set up and initialize the progress UI
        task.SetProgressStyle(ProgressBarStyle.Continuous)
        ' The maximum is the number of files, excluding the folder entry, so step i marks the i-th
        ' file done.
        task.SetProgress(0, files.Count - 1)

        ' completedResponse is set by the closing + or - reply, which ends the wait. Every other
        ' line is added to responseData, which becomes the file content.
        handler = Sub(sender As Object, e2 As DeviceCommandEventArgs)
                      SyncLock readingFileTaskLock
                          If e2.Command = RoboRunDevice.PlusMinusResponse Then
                              completedResponse = e2.Arguments
                          Else
                              responseData.AppendLine(e2.Arguments)
                          End If
                      End SyncLock
                  End Sub

        'Read all files
        Try
            'Unsubscribe from device command
            RemoveHandler device.DeviceCommand, AddressOf device_DeviceCommand
            ' Discovery is suspended and the normal handler removed so the read replies reach only
            ' the temporary handler.
            device.SuspendDiscovery = True
            Thread.Sleep(100)
            AddHandler device.DeviceCommand, handler

            ' Starts at 1 to skip the folder entry.
            For i As Integer = 1 To files.Count - 1
                completedResponse = ""

                'Get data in the background.
                Dim fileName As String = files(i)
                Dim displayName As String = fileViewer.FormatFileName(fileName)

                requestCommand = String.Format("%sread ""{0}""", fileName)
                ' A fresh builder per file keeps content from the previous file out of this one.
                responseData = New System.Text.StringBuilder

                device.SendCommand(requestCommand)

                'Now wait for response here 
                Dim lastDataCount As Integer = 0
                Dim requestToCount As Integer = 0
                Dim errorToShow As String = ""

                ' Polls every 100 ms until a closing reply arrives or the data stops growing.
                While True
                    Dim currentDataCount As Integer = lastDataCount

                    SyncLock readingFileTaskLock
                        currentDataCount = responseData.Length
                    End SyncLock

                    task.SetDetails(
                        String.Format("Saving {1}...{0}{2:#,###,###,###,###} character(s) read.", Environment.NewLine,
                                      displayName, currentDataCount))

                    If completedResponse <> String.Empty Then
                        'Everything is done.
                        Exit While
                    Else
                        ' A poll with no new characters counts toward the timeout, and any growth
                        ' resets it. After 21 stalled polls in a row, roughly two seconds with no
                        ' new data, the file is abandoned as timed out.
                        If lastDataCount = currentDataCount Then
                            'Query time-out count
                            requestToCount += 1
                        Else
                            requestToCount = 0
                        End If

                        If requestToCount > 20 Then
                            errorToShow = "Time out occurred while saving file."
                            Exit While
                        End If
                    End If

                    Thread.Sleep(100)
                    lastDataCount = currentDataCount
                End While

                ' Only "-" marks failure. Any other non-empty closing reply lets the collected
                ' data be saved.
                If completedResponse = "-" Then
                    errorToShow = "Saving file command failed."
                End If

                If Not String.IsNullOrEmpty(errorToShow) Then
                    'Append to errors already known.
                    errorBuilder.AppendLine(String.Format("- {0}: {1}", displayName, errorToShow))
                Else
                    'Save the file to the disk
                    Try
                        ' Colons are not allowed in Windows file names, so "a:b.txt" is written as
                        ' "a-b.txt" in the chosen folder.
                        Dim destFile As String = Path.Combine(saveFolder, displayName.Replace(":", "-"))

                        File.WriteAllText(destFile, responseData.ToString)

                        savedFiles.Add(fileName)
                    Catch ex As Exception
                        errorBuilder.AppendLine(String.Format("- {0}: {1}", displayName, ex.Message))
                    End Try
                End If

                task.SetProgress(i, files.Count - 1)
            Next
        Finally
            'Do not skip this step
            RemoveHandler device.DeviceCommand, handler
            ' Restoring the normal handler and discovery here, even after an exception, keeps the
            ' form's regular device command processing working once the dialog closes.
            AddHandler device.DeviceCommand, AddressOf device_DeviceCommand

            device.SuspendDiscovery = False
        End Try

        ' The dialog's caller reads this after PerformTask returns to list the failed files.
        savingErrorText = errorBuilder.ToString
        e.Result = savedFiles
    End Sub

#End Region

#Region " Script Handling "

    ''' <summary>
    ''' A boolean variable uses ?MBB and any other type ?MBV. At most 6 elements are requested. For
    ''' example, a 10-element variable sends the command, its address, and 6. The arguments are kept
    ''' so the reply handler can build the hint.
    ''' </summary>
    Private Sub syntaxEditor_VariableRequest(ByVal sender As Object, ByVal e As VariableRequestEventArgs) Handles syntaxEditor.VariableRequest
        Dim command As String = "?MBV"

        If e.Variable.Type = Compiler.Common.CompilerVariableType.Boolean Then
            command = "?MBB"
        End If

        Dim requestedLength As Integer = Math.Min(e.Variable.Length, 6)

        lastVariableRequestArgs = e

        device.SendCommand(String.Format("{0} {1} {2}", command, e.Variable.Address, requestedLength))
    End Sub

    ''' <summary>
    ''' Returns True when the command was consumed, even if no hint could be shown. Returns False
    ''' when the script tab is not selected or the command is not MBV/MBB.
    ''' </summary>
    Private Function HandleScriptTabCommands(ByVal e As DeviceCommandEventArgs) As Boolean
        If tabMain.SelectedTab IsNot tpSyntax Then Return False

        Dim variableValue As List(Of Integer?) = New List(Of Integer?)
        Dim separator As String = ":"

        ' Matching ignores case.
        Select Case e.CommandText.ToUpper
            Case "MBV", "MBB"
                ' With no pending request or a zero-length variable, the reply is consumed without
                ' showing anything.
                If lastVariableRequestArgs Is Nothing Then Return True
                If lastVariableRequestArgs.Variable.Length = 0 Then Return True

                'Request for MBV to edit an internal variable in the editor
                variableValue = TreeHelpers.TreeHelper.SplitIntegerArgs(e.CommandArguments, separator)

                If variableValue.Count = 0 Then Return True
            Case Else
                Return False
        End Select

        ' Builds, for example, "speed Integer [10] = " for an array, or "speed Integer = " for a
        ' single value.
        Dim qualifiedName As String = String.Format("{0} {1}",
                                                    lastVariableRequestArgs.Variable.Name,
                                                    lastVariableRequestArgs.Variable.Type)

        If lastVariableRequestArgs.Variable.Length = 1 Then
            qualifiedName &= " = "
        Else
            qualifiedName &= String.Format(" [{0}] = ", lastVariableRequestArgs.Variable.Length)
        End If

        Dim variableValueString As String = ""
        Dim loopCount As Integer = 0

        'Loop on all values...
        While loopCount < lastVariableRequestArgs.Variable.Length AndAlso loopCount < variableValue.Count
            If variableValueString <> "" Then variableValueString &= ", "

            If lastVariableRequestArgs.Variable.Type = Compiler.Common.CompilerVariableType.Boolean Then
                variableValueString &= Convert.ToBoolean(variableValue(loopCount)).ToString
            Else
                variableValueString &= variableValue(loopCount).ToString
            End If

            loopCount += 1
        End While

        ' A 10-element variable with 6 values received ends in ", ...", because only the first
        ' part was requested.
        If loopCount < lastVariableRequestArgs.Variable.Length Then
            variableValueString &= ", ..."
        End If

        If lastVariableRequestArgs.Variable.Length > 1 Then
            variableValueString = "[" & variableValueString & "]"
        End If

        syntaxEditor.ShowHint(lastVariableRequestArgs, qualifiedName & variableValueString)
        Return True
    End Function

#End Region

#Region " COM Port "

    ''' <summary>
    ''' The list is rebuilt each time it opens: "Auto" first, then the serial ports, then "TCP"
    ''' last. The current choice is saved so a cancelled TCP dialog can revert to it.
    ''' </summary>
    Private Sub ddlComPort_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlComPort.DropDown
        Dim oldSelection As Object = ddlComPort.SelectedItem
        Dim sortedList As SortedList(Of String, String) = New SortedList(Of String, String)

        For Each s As String In DeviceHelpers.DeviceHelper.SerialPortNames
            ' Names of four characters or fewer, such as "COM3", are keyed as "_COM3" so they sort
            ' apart from longer names like "COM12". Only the key changes; the item shown is the
            ' plain name.
            If s.Length > 4 Then sortedList(s) = s Else sortedList("_" & s) = s
        Next

        'Add on top of the list all regular COM ports; if any
        ddlComPort.Items.Clear()
        ddlComPort.Items.Add("Auto")

        For Each s As String In sortedList.Keys
            ddlComPort.Items.Add(sortedList(s))
        Next

        ddlComPort.Items.Add("TCP")

        ddlComPort.SelectedItem = oldSelection
        oldComSelection = ddlComPort.SelectedItem
    End Sub

    ''' <summary>
    ''' Choosing "TCP" opens the connection dialog. On OK, the port passed on becomes
    ''' "TCP:&lt;address&gt;:&lt;port&gt;". On cancel, the earlier selection is put back and nothing
    ''' is sent to the device.
    ''' </summary>
    Private Sub ddlComPort_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlComPort.SelectionChangeCommitted
        Dim port As String = ddlComPort.SelectedItem

        If port.Equals("tcp", StringComparison.CurrentCultureIgnoreCase) Then
            Dim dialog As New TcpConnectionDialog

            If Not dialog.ShowDialog(Me) = DialogResult.OK Then
                ddlComPort.SelectedItem = oldComSelection
                Exit Sub
            End If

            'Connect with the TCP Port
            port = "TCP:" & dialog.Address & ":" & dialog.Port
        End If

        device.SetPort(port)

        tabMain.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Escape acts as the emergency stop, but only while that button is enabled.
    ''' </summary>
    Private Sub Roborun_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape AndAlso btnEmergencyStop.Enabled Then
            btnEmergencyStop_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the log viewer's bottom-right corner at the button's top-right corner. Each coordinate
    ''' is clamped at 0 so the window does not start off-screen to the left or top.
    ''' </summary>
    Private Sub btnViewConsole_Click(sender As Object, e As EventArgs) Handles btnViewConsole.Click
        'Set the location of the log viewer form
        'Place opposite the btnViewConsole button
        Dim consoleLocation As Point = btnViewConsole.PointToScreen(New Point(btnViewConsole.Width, 0))
        consoleLocation.X -= frmLogViewer.Width
        consoleLocation.Y -= frmLogViewer.Height
        If consoleLocation.X < 0 Then consoleLocation.X = 0
        If consoleLocation.Y < 0 Then consoleLocation.Y = 0
        frmLogViewer.Location = consoleLocation

        If Not frmLogViewer.Visible Then frmLogViewer.Show(Me)

        frmLogViewer.BringToFront()
        frmLogViewer.Focus()
    End Sub

    Private Sub picExpandAll1_Click(sender As Object, e As EventArgs) Handles picExpandAll1.Click
        treeControlBoard.ExpandAll()
    End Sub

    Private Sub picCollapseAll1_Click(sender As Object, e As EventArgs) Handles picCollapseAll1.Click
        treeControlBoard.CollapseAll()
    End Sub

    Private Sub picExpandAll2_Click(sender As Object, e As EventArgs) Handles picExpandAll2.Click
        treePowerBoard.ExpandAll()
    End Sub

    Private Sub picCollapseAll2_Click(sender As Object, e As EventArgs) Handles picCollapseAll2.Click
        treePowerBoard.CollapseAll()
    End Sub

    ''' <summary>
    ''' Empties all ten data boxes and returns focus to the first.
    ''' </summary>
    Private Sub btnClearRx_Click(sender As Object, e As EventArgs) Handles btnClearRx.Click
        TxData1.Text = ""
        TxData2.Text = ""
        TxData3.Text = ""
        TxData4.Text = ""
        TxData5.Text = ""
        TxData6.Text = ""
        TxData7.Text = ""
        TxData8.Text = ""
        TxData9.Text = ""
        TxData10.Text = ""
        TxData1.Focus()
    End Sub

    ''' <summary>
    ''' Any error from launching the help page is ignored so the form keeps running.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            'Shows the PrilaTro manual in a new window
            System.Diagnostics.Process.Start("https://www.manuals.example/documentation/user-manual/file")
        Catch
        End Try

    End Sub

    ' The SD card handlers below stand again, full, in Roborun.ScriptAndSdCard.vb and above: these copies stay out of the build.
#If False Then
    Private Sub fileViewer_FileListRequest(ByVal sender As Object, ByVal e As TreeDesigner.RequestEventArgs) Handles fileViewer.FileListRequest
    End Sub

    Private Sub fileViewer_FileDeleteRequest(ByVal sender As Object, ByVal e As TreeDesigner.RequestEventArgs) Handles fileViewer.FileDeleteRequest
    End Sub

    Private Sub fileViewer_FileRequest(ByVal sender As Object, ByVal e As TreeDesigner.RequestEventArgs) Handles fileViewer.FileRequest
    End Sub

    Private Sub fileViewer_FilesSaveRequest(ByVal sender As Object, ByVal e As TreeDesigner.RequestEventArgs)
    End Sub
#End If

    ''' <summary>
    ''' Releases the designer-created components before the base form disposes itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
