<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirmwareUpdateTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.radAutomatic = New System.Windows.Forms.RadioButton()
        Me.radManual = New System.Windows.Forms.RadioButton()
        Me.ddlPort = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpController = New System.Windows.Forms.GroupBox()
        Me.txtTrials = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpFirmware = New System.Windows.Forms.GroupBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.btnProgram = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.progProgress = New System.Windows.Forms.ProgressBar()
        Me.dlgSelectFirmware = New System.Windows.Forms.OpenFileDialog()
        Me.worker = New System.ComponentModel.BackgroundWorker()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.chk3 = New System.Windows.Forms.CheckBox()
        Me.chk4 = New System.Windows.Forms.CheckBox()
        Me.chk5 = New System.Windows.Forms.CheckBox()
        Me.chk6 = New System.Windows.Forms.CheckBox()
        Me.chk7 = New System.Windows.Forms.CheckBox()
        Me.chk8 = New System.Windows.Forms.CheckBox()
        Me.lblPackets = New System.Windows.Forms.Label()
        Me.lblFirmwareID = New System.Windows.Forms.Label()
        Me.chk0 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtWaitingTime = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkSwapFirmwareFiles = New System.Windows.Forms.CheckBox()
        Me.grpController.SuspendLayout()
        Me.grpFirmware.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(87, 19)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'radAutomatic
        '
        Me.radAutomatic.AutoSize = True
        Me.radAutomatic.Checked = True
        Me.radAutomatic.Location = New System.Drawing.Point(6, 19)
        Me.radAutomatic.Name = "radAutomatic"
        Me.radAutomatic.Size = New System.Drawing.Size(187, 17)
        Me.radAutomatic.TabIndex = 0
        Me.radAutomatic.TabStop = True
        Me.radAutomatic.Text = "Automatically Detect the Controller"
        Me.radAutomatic.UseVisualStyleBackColor = True
        '
        'radManual
        '
        Me.radManual.AutoSize = True
        Me.radManual.Location = New System.Drawing.Point(6, 43)
        Me.radManual.Name = "radManual"
        Me.radManual.Size = New System.Drawing.Size(187, 17)
        Me.radManual.TabIndex = 1
        Me.radManual.Text = "Manually Select the Controller Port"
        Me.radManual.UseVisualStyleBackColor = True
        '
        'ddlPort
        '
        Me.ddlPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlPort.FormattingEnabled = True
        Me.ddlPort.Location = New System.Drawing.Point(414, 35)
        Me.ddlPort.Name = "ddlPort"
        Me.ddlPort.Size = New System.Drawing.Size(108, 21)
        Me.ddlPort.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(332, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Controller Port:"
        '
        'grpController
        '
        Me.grpController.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpController.Controls.Add(Me.chkSwapFirmwareFiles)
        Me.grpController.Controls.Add(Me.txtWaitingTime)
        Me.grpController.Controls.Add(Me.txtTrials)
        Me.grpController.Controls.Add(Me.Label3)
        Me.grpController.Controls.Add(Me.Label2)
        Me.grpController.Controls.Add(Me.Label4)
        Me.grpController.Controls.Add(Me.Label1)
        Me.grpController.Controls.Add(Me.ddlPort)
        Me.grpController.Controls.Add(Me.radManual)
        Me.grpController.Controls.Add(Me.radAutomatic)
        Me.grpController.Location = New System.Drawing.Point(12, 12)
        Me.grpController.Name = "grpController"
        Me.grpController.Size = New System.Drawing.Size(528, 128)
        Me.grpController.TabIndex = 0
        Me.grpController.TabStop = False
        Me.grpController.Text = "Controller"
        '
        'txtTrials
        '
        Me.txtTrials.Location = New System.Drawing.Point(95, 67)
        Me.txtTrials.Name = "txtTrials"
        Me.txtTrials.Size = New System.Drawing.Size(98, 20)
        Me.txtTrials.TabIndex = 5
        Me.txtTrials.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Number of trials:"
        '
        'grpFirmware
        '
        Me.grpFirmware.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFirmware.Controls.Add(Me.btnBrowse)
        Me.grpFirmware.Controls.Add(Me.txtFilePath)
        Me.grpFirmware.Location = New System.Drawing.Point(12, 146)
        Me.grpFirmware.Name = "grpFirmware"
        Me.grpFirmware.Size = New System.Drawing.Size(528, 52)
        Me.grpFirmware.TabIndex = 1
        Me.grpFirmware.TabStop = False
        Me.grpFirmware.Text = "Firmware"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Location = New System.Drawing.Point(447, 17)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilePath.Location = New System.Drawing.Point(9, 19)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.ReadOnly = True
        Me.txtFilePath.Size = New System.Drawing.Size(432, 20)
        Me.txtFilePath.TabIndex = 1
        '
        'btnProgram
        '
        Me.btnProgram.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProgram.Location = New System.Drawing.Point(6, 19)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(75, 23)
        Me.btnProgram.TabIndex = 0
        Me.btnProgram.Text = "Program"
        Me.btnProgram.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.Location = New System.Drawing.Point(217, 19)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(305, 296)
        Me.txtLog.TabIndex = 13
        '
        'progProgress
        '
        Me.progProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progProgress.Location = New System.Drawing.Point(12, 544)
        Me.progProgress.Name = "progProgress"
        Me.progProgress.Size = New System.Drawing.Size(528, 23)
        Me.progProgress.TabIndex = 3
        '
        'dlgSelectFirmware
        '
        Me.dlgSelectFirmware.Filter = "Firmware Files(*.bin, *.zbin, *.obj)|*.zbin;*.obj;*.bin"
        Me.dlgSelectFirmware.Title = "Select Firmware File"
        '
        'worker
        '
        Me.worker.WorkerReportsProgress = True
        Me.worker.WorkerSupportsCancellation = True
        '
        'chk1
        '
        Me.chk1.AutoCheck = False
        Me.chk1.AutoSize = True
        Me.chk1.Enabled = False
        Me.chk1.Location = New System.Drawing.Point(6, 76)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(138, 17)
        Me.chk1.TabIndex = 3
        Me.chk1.Text = "Resetting the controller."
        '
        'chk2
        '
        Me.chk2.AutoCheck = False
        Me.chk2.AutoSize = True
        Me.chk2.Enabled = False
        Me.chk2.Location = New System.Drawing.Point(6, 99)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(122, 17)
        Me.chk2.TabIndex = 4
        Me.chk2.Text = "Device is Restarted."
        '
        'chk3
        '
        Me.chk3.AutoCheck = False
        Me.chk3.AutoSize = True
        Me.chk3.Enabled = False
        Me.chk3.Location = New System.Drawing.Point(6, 122)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(170, 17)
        Me.chk3.TabIndex = 5
        Me.chk3.Text = "Programming Mode requested."
        '
        'chk4
        '
        Me.chk4.AutoCheck = False
        Me.chk4.AutoSize = True
        Me.chk4.Enabled = False
        Me.chk4.Location = New System.Drawing.Point(6, 145)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(159, 17)
        Me.chk4.TabIndex = 6
        Me.chk4.Text = "Programming Mode entered."
        '
        'chk5
        '
        Me.chk5.AutoCheck = False
        Me.chk5.AutoSize = True
        Me.chk5.Enabled = False
        Me.chk5.Location = New System.Drawing.Point(6, 168)
        Me.chk5.Name = "chk5"
        Me.chk5.Size = New System.Drawing.Size(175, 17)
        Me.chk5.TabIndex = 7
        Me.chk5.Text = "Device waiting for Firmware file."
        '
        'chk6
        '
        Me.chk6.AutoCheck = False
        Me.chk6.AutoSize = True
        Me.chk6.Enabled = False
        Me.chk6.Location = New System.Drawing.Point(6, 191)
        Me.chk6.Name = "chk6"
        Me.chk6.Size = New System.Drawing.Size(138, 17)
        Me.chk6.TabIndex = 8
        Me.chk6.Text = "Uploading Firmware file."
        '
        'chk7
        '
        Me.chk7.AutoCheck = False
        Me.chk7.AutoSize = True
        Me.chk7.Enabled = False
        Me.chk7.Location = New System.Drawing.Point(6, 227)
        Me.chk7.Name = "chk7"
        Me.chk7.Size = New System.Drawing.Size(202, 17)
        Me.chk7.TabIndex = 10
        Me.chk7.Text = "Programming successfully completed."
        '
        'chk8
        '
        Me.chk8.AutoCheck = False
        Me.chk8.AutoSize = True
        Me.chk8.Enabled = False
        Me.chk8.Location = New System.Drawing.Point(6, 250)
        Me.chk8.Name = "chk8"
        Me.chk8.Size = New System.Drawing.Size(137, 17)
        Me.chk8.TabIndex = 11
        Me.chk8.Text = "New Firmware restated."
        '
        'lblPackets
        '
        Me.lblPackets.AutoSize = True
        Me.lblPackets.Enabled = False
        Me.lblPackets.Location = New System.Drawing.Point(26, 211)
        Me.lblPackets.Name = "lblPackets"
        Me.lblPackets.Size = New System.Drawing.Size(116, 13)
        Me.lblPackets.TabIndex = 9
        Me.lblPackets.Text = "xxx packets transfered."
        '
        'lblFirmwareID
        '
        Me.lblFirmwareID.Enabled = False
        Me.lblFirmwareID.Location = New System.Drawing.Point(24, 270)
        Me.lblFirmwareID.Name = "lblFirmwareID"
        Me.lblFirmwareID.Size = New System.Drawing.Size(187, 41)
        Me.lblFirmwareID.TabIndex = 12
        Me.lblFirmwareID.Text = "Firmware Id found:"
        '
        'chk0
        '
        Me.chk0.AutoCheck = False
        Me.chk0.AutoSize = True
        Me.chk0.Enabled = False
        Me.chk0.Location = New System.Drawing.Point(6, 53)
        Me.chk0.Name = "chk0"
        Me.chk0.Size = New System.Drawing.Size(138, 17)
        Me.chk0.TabIndex = 2
        Me.chk0.Text = "Checking the controller."
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chk0)
        Me.GroupBox1.Controls.Add(Me.lblFirmwareID)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Controls.Add(Me.lblPackets)
        Me.GroupBox1.Controls.Add(Me.btnProgram)
        Me.GroupBox1.Controls.Add(Me.chk8)
        Me.GroupBox1.Controls.Add(Me.txtLog)
        Me.GroupBox1.Controls.Add(Me.chk7)
        Me.GroupBox1.Controls.Add(Me.chk6)
        Me.GroupBox1.Controls.Add(Me.chk1)
        Me.GroupBox1.Controls.Add(Me.chk5)
        Me.GroupBox1.Controls.Add(Me.chk2)
        Me.GroupBox1.Controls.Add(Me.chk4)
        Me.GroupBox1.Controls.Add(Me.chk3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 204)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 321)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Programming"
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(9, 528)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(54, 13)
        Me.lblProgress.TabIndex = 4
        Me.lblProgress.Text = "[Progress]"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(336, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Waiting Time:"
        '
        'txtWaitingTime
        '
        Me.txtWaitingTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWaitingTime.Location = New System.Drawing.Point(414, 67)
        Me.txtWaitingTime.Name = "txtWaitingTime"
        Me.txtWaitingTime.Size = New System.Drawing.Size(50, 20)
        Me.txtWaitingTime.TabIndex = 7
        Me.txtWaitingTime.Text = "5"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(470, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Seconds."
        '
        'chkSwapFirmwareFiles
        '
        Me.chkSwapFirmwareFiles.AutoSize = True
        Me.chkSwapFirmwareFiles.Location = New System.Drawing.Point(9, 93)
        Me.chkSwapFirmwareFiles.Name = "chkSwapFirmwareFiles"
        Me.chkSwapFirmwareFiles.Size = New System.Drawing.Size(160, 17)
        Me.chkSwapFirmwareFiles.TabIndex = 9
        Me.chkSwapFirmwareFiles.Text = "Swap between firmware files"
        Me.chkSwapFirmwareFiles.UseVisualStyleBackColor = True
        '
        'FirmwareUpdateTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 579)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.progProgress)
        Me.Controls.Add(Me.grpFirmware)
        Me.Controls.Add(Me.grpController)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FirmwareUpdateTest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firmware Update Test"
        Me.grpController.ResumeLayout(False)
        Me.grpController.PerformLayout()
        Me.grpFirmware.ResumeLayout(False)
        Me.grpFirmware.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents ddlPort As System.Windows.Forms.ComboBox
    Friend WithEvents radManual As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpController As System.Windows.Forms.GroupBox
    Friend WithEvents grpFirmware As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents progProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents dlgSelectFirmware As System.Windows.Forms.OpenFileDialog
    Friend WithEvents worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk6 As System.Windows.Forms.CheckBox
    Friend WithEvents chk7 As System.Windows.Forms.CheckBox
    Friend WithEvents chk8 As System.Windows.Forms.CheckBox
    Friend WithEvents lblPackets As System.Windows.Forms.Label
    Friend WithEvents lblFirmwareID As System.Windows.Forms.Label
    Friend WithEvents chk0 As System.Windows.Forms.CheckBox
    Friend WithEvents txtTrials As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents txtWaitingTime As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSwapFirmwareFiles As System.Windows.Forms.CheckBox
End Class
