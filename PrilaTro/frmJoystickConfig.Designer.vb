<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJoystickConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJoystickConfig))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblX = New System.Windows.Forms.Label()
        Me.lblY = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLastAction = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCorrConn = New System.Windows.Forms.Label()
        Me.lblAdjustX = New System.Windows.Forms.Label()
        Me.lblAdjustY = New System.Windows.Forms.Label()
        Me.btnControlPanel = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCoolieHatPosition = New System.Windows.Forms.Label()
        Me.lblCurrentPort = New System.Windows.Forms.Label()
        Me.lblRudder = New System.Windows.Forms.Label()
        Me.lblThrottle = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkInvertX = New System.Windows.Forms.CheckBox()
        Me.chkInvertY = New System.Windows.Forms.CheckBox()
        Me.chkButtonToOutC = New System.Windows.Forms.CheckBox()
        Me.joystick = New AxJKJoystick2.AxJKJoystick()
        Me.lblAdjustRudder = New System.Windows.Forms.Label()
        Me.lblAdjustThrottle = New System.Windows.Forms.Label()
        Me.chkInvertRudder = New System.Windows.Forms.CheckBox()
        Me.chkInvertThrottle = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ddlJoystickSlider2 = New System.Windows.Forms.ComboBox()
        Me.ddlJoystickSlider1 = New System.Windows.Forms.ComboBox()
        Me.timerCheckJoystick = New System.Windows.Forms.Timer(Me.components)
        CType(Me.joystick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(462, 156)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "X:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Y:"
        '
        'lblX
        '
        Me.lblX.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblX.Location = New System.Drawing.Point(61, 9)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(50, 13)
        Me.lblX.TabIndex = 1
        Me.lblX.Text = "0"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblY
        '
        Me.lblY.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblY.Location = New System.Drawing.Point(61, 22)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(50, 13)
        Me.lblY.TabIndex = 1
        Me.lblY.Text = "0"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(271, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Buttons (last action):"
        '
        'lblLastAction
        '
        Me.lblLastAction.AutoSize = True
        Me.lblLastAction.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblLastAction.Location = New System.Drawing.Point(271, 22)
        Me.lblLastAction.Name = "lblLastAction"
        Me.lblLastAction.Size = New System.Drawing.Size(22, 13)
        Me.lblLastAction.TabIndex = 1
        Me.lblLastAction.Text = "---"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(429, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Correctly connected:"
        '
        'lblCorrConn
        '
        Me.lblCorrConn.AutoSize = True
        Me.lblCorrConn.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCorrConn.ForeColor = System.Drawing.Color.Green
        Me.lblCorrConn.Location = New System.Drawing.Point(429, 22)
        Me.lblCorrConn.Name = "lblCorrConn"
        Me.lblCorrConn.Size = New System.Drawing.Size(27, 13)
        Me.lblCorrConn.TabIndex = 1
        Me.lblCorrConn.Text = "Yes"
        '
        'lblAdjustX
        '
        Me.lblAdjustX.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdjustX.Location = New System.Drawing.Point(117, 9)
        Me.lblAdjustX.Name = "lblAdjustX"
        Me.lblAdjustX.Size = New System.Drawing.Size(50, 13)
        Me.lblAdjustX.TabIndex = 1
        Me.lblAdjustX.Text = "0"
        Me.lblAdjustX.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAdjustY
        '
        Me.lblAdjustY.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdjustY.Location = New System.Drawing.Point(117, 22)
        Me.lblAdjustY.Name = "lblAdjustY"
        Me.lblAdjustY.Size = New System.Drawing.Size(50, 13)
        Me.lblAdjustY.TabIndex = 1
        Me.lblAdjustY.Text = "0"
        Me.lblAdjustY.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnControlPanel
        '
        Me.btnControlPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnControlPanel.Location = New System.Drawing.Point(12, 156)
        Me.btnControlPanel.Name = "btnControlPanel"
        Me.btnControlPanel.Size = New System.Drawing.Size(149, 23)
        Me.btnControlPanel.TabIndex = 2
        Me.btnControlPanel.Text = "Joystick Control Panel..."
        Me.btnControlPanel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Rudder:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(271, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Coolie hat position:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(429, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Current Port:"
        '
        'lblCoolieHatPosition
        '
        Me.lblCoolieHatPosition.AutoSize = True
        Me.lblCoolieHatPosition.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCoolieHatPosition.Location = New System.Drawing.Point(271, 71)
        Me.lblCoolieHatPosition.Name = "lblCoolieHatPosition"
        Me.lblCoolieHatPosition.Size = New System.Drawing.Size(22, 13)
        Me.lblCoolieHatPosition.TabIndex = 1
        Me.lblCoolieHatPosition.Text = "---"
        '
        'lblCurrentPort
        '
        Me.lblCurrentPort.AutoSize = True
        Me.lblCurrentPort.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCurrentPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentPort.Location = New System.Drawing.Point(429, 71)
        Me.lblCurrentPort.Name = "lblCurrentPort"
        Me.lblCurrentPort.Size = New System.Drawing.Size(14, 13)
        Me.lblCurrentPort.TabIndex = 1
        Me.lblCurrentPort.Text = "0"
        '
        'lblRudder
        '
        Me.lblRudder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblRudder.Location = New System.Drawing.Point(61, 58)
        Me.lblRudder.Name = "lblRudder"
        Me.lblRudder.Size = New System.Drawing.Size(50, 13)
        Me.lblRudder.TabIndex = 1
        Me.lblRudder.Text = "0"
        Me.lblRudder.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblThrottle
        '
        Me.lblThrottle.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblThrottle.Location = New System.Drawing.Point(61, 71)
        Me.lblThrottle.Name = "lblThrottle"
        Me.lblThrottle.Size = New System.Drawing.Size(50, 13)
        Me.lblThrottle.TabIndex = 1
        Me.lblThrottle.Text = "0"
        Me.lblThrottle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Throttle:"
        '
        'chkInvertX
        '
        Me.chkInvertX.AutoSize = True
        Me.chkInvertX.Location = New System.Drawing.Point(173, 8)
        Me.chkInvertX.Name = "chkInvertX"
        Me.chkInvertX.Size = New System.Drawing.Size(56, 17)
        Me.chkInvertX.TabIndex = 3
        Me.chkInvertX.Text = "Invert"
        Me.chkInvertX.UseVisualStyleBackColor = True
        '
        'chkInvertY
        '
        Me.chkInvertY.AutoSize = True
        Me.chkInvertY.Location = New System.Drawing.Point(173, 22)
        Me.chkInvertY.Name = "chkInvertY"
        Me.chkInvertY.Size = New System.Drawing.Size(56, 17)
        Me.chkInvertY.TabIndex = 3
        Me.chkInvertY.Text = "Invert"
        Me.chkInvertY.UseVisualStyleBackColor = True
        '
        'chkButtonToOutC
        '
        Me.chkButtonToOutC.AutoSize = True
        Me.chkButtonToOutC.Location = New System.Drawing.Point(435, 116)
        Me.chkButtonToOutC.Name = "chkButtonToOutC"
        Me.chkButtonToOutC.Size = New System.Drawing.Size(102, 17)
        Me.chkButtonToOutC.TabIndex = 3
        Me.chkButtonToOutC.Text = "Button to Out C"
        Me.chkButtonToOutC.UseVisualStyleBackColor = True
        '
        'joystick
        '
        Me.joystick.Enabled = True
        Me.joystick.Location = New System.Drawing.Point(347, 153)
        Me.joystick.Name = "joystick"
        Me.joystick.OcxState = CType(resources.GetObject("joystick.OcxState"), System.Windows.Forms.AxHost.State)
        Me.joystick.Size = New System.Drawing.Size(32, 32)
        Me.joystick.TabIndex = 23
        '
        'lblAdjustRudder
        '
        Me.lblAdjustRudder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdjustRudder.Location = New System.Drawing.Point(117, 58)
        Me.lblAdjustRudder.Name = "lblAdjustRudder"
        Me.lblAdjustRudder.Size = New System.Drawing.Size(50, 13)
        Me.lblAdjustRudder.TabIndex = 1
        Me.lblAdjustRudder.Text = "0"
        Me.lblAdjustRudder.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAdjustThrottle
        '
        Me.lblAdjustThrottle.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdjustThrottle.Location = New System.Drawing.Point(117, 71)
        Me.lblAdjustThrottle.Name = "lblAdjustThrottle"
        Me.lblAdjustThrottle.Size = New System.Drawing.Size(50, 13)
        Me.lblAdjustThrottle.TabIndex = 1
        Me.lblAdjustThrottle.Text = "0"
        Me.lblAdjustThrottle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkInvertRudder
        '
        Me.chkInvertRudder.AutoSize = True
        Me.chkInvertRudder.Location = New System.Drawing.Point(173, 58)
        Me.chkInvertRudder.Name = "chkInvertRudder"
        Me.chkInvertRudder.Size = New System.Drawing.Size(56, 17)
        Me.chkInvertRudder.TabIndex = 3
        Me.chkInvertRudder.Text = "Invert"
        Me.chkInvertRudder.UseVisualStyleBackColor = True
        '
        'chkInvertThrottle
        '
        Me.chkInvertThrottle.AutoSize = True
        Me.chkInvertThrottle.Location = New System.Drawing.Point(173, 72)
        Me.chkInvertThrottle.Name = "chkInvertThrottle"
        Me.chkInvertThrottle.Size = New System.Drawing.Size(56, 17)
        Me.chkInvertThrottle.TabIndex = 3
        Me.chkInvertThrottle.Text = "Invert"
        Me.chkInvertThrottle.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(189, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Command2:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Command1:"
        '
        'ddlJoystickSlider2
        '
        Me.ddlJoystickSlider2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlJoystickSlider2.FormattingEnabled = True
        Me.ddlJoystickSlider2.Location = New System.Drawing.Point(192, 114)
        Me.ddlJoystickSlider2.Name = "ddlJoystickSlider2"
        Me.ddlJoystickSlider2.Size = New System.Drawing.Size(77, 21)
        Me.ddlJoystickSlider2.TabIndex = 24
        '
        'ddlJoystickSlider1
        '
        Me.ddlJoystickSlider1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlJoystickSlider1.FormattingEnabled = True
        Me.ddlJoystickSlider1.Location = New System.Drawing.Point(15, 114)
        Me.ddlJoystickSlider1.Name = "ddlJoystickSlider1"
        Me.ddlJoystickSlider1.Size = New System.Drawing.Size(77, 21)
        Me.ddlJoystickSlider1.TabIndex = 25
        '
        'timerCheckJoystick
        '
        Me.timerCheckJoystick.Enabled = True
        Me.timerCheckJoystick.Interval = 500
        '
        'frmJoystickConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(549, 191)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ddlJoystickSlider2)
        Me.Controls.Add(Me.ddlJoystickSlider1)
        Me.Controls.Add(Me.joystick)
        Me.Controls.Add(Me.chkButtonToOutC)
        Me.Controls.Add(Me.chkInvertThrottle)
        Me.Controls.Add(Me.chkInvertY)
        Me.Controls.Add(Me.chkInvertRudder)
        Me.Controls.Add(Me.chkInvertX)
        Me.Controls.Add(Me.btnControlPanel)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblAdjustThrottle)
        Me.Controls.Add(Me.lblAdjustY)
        Me.Controls.Add(Me.lblThrottle)
        Me.Controls.Add(Me.lblY)
        Me.Controls.Add(Me.lblAdjustRudder)
        Me.Controls.Add(Me.lblAdjustX)
        Me.Controls.Add(Me.lblRudder)
        Me.Controls.Add(Me.lblX)
        Me.Controls.Add(Me.lblCurrentPort)
        Me.Controls.Add(Me.lblCorrConn)
        Me.Controls.Add(Me.lblCoolieHatPosition)
        Me.Controls.Add(Me.lblLastAction)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJoystickConfig"
        Me.ShowInTaskbar = False
        Me.Text = "Joystick"
        CType(Me.joystick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLastAction As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCorrConn As System.Windows.Forms.Label
    Friend WithEvents lblAdjustX As System.Windows.Forms.Label
    Friend WithEvents lblAdjustY As System.Windows.Forms.Label
    Friend WithEvents btnControlPanel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblCoolieHatPosition As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPort As System.Windows.Forms.Label
    Friend WithEvents lblRudder As System.Windows.Forms.Label
    Friend WithEvents lblThrottle As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkInvertX As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvertY As System.Windows.Forms.CheckBox
    Friend WithEvents chkButtonToOutC As System.Windows.Forms.CheckBox
    Friend WithEvents joystick As AxJKJoystick2.AxJKJoystick
    Friend WithEvents lblAdjustRudder As System.Windows.Forms.Label
    Friend WithEvents lblAdjustThrottle As System.Windows.Forms.Label
    Friend WithEvents chkInvertRudder As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvertThrottle As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ddlJoystickSlider2 As System.Windows.Forms.ComboBox
    Friend WithEvents ddlJoystickSlider1 As System.Windows.Forms.ComboBox
    Friend WithEvents timerCheckJoystick As System.Windows.Forms.Timer
End Class
