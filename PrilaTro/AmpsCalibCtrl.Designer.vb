<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AmpsCalibCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtLoad = New System.Windows.Forms.TextBox()
        Me.txtMaxPWM = New System.Windows.Forms.TextBox()
        Me.btnCalibrate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(8, 7)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(42, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Amps 1"
        '
        'txtLoad
        '
        Me.txtLoad.Location = New System.Drawing.Point(95, 4)
        Me.txtLoad.Name = "txtLoad"
        Me.txtLoad.Size = New System.Drawing.Size(74, 20)
        Me.txtLoad.TabIndex = 1
        Me.txtLoad.Text = "1.0"
        Me.txtLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMaxPWM
        '
        Me.txtMaxPWM.Location = New System.Drawing.Point(189, 4)
        Me.txtMaxPWM.Name = "txtMaxPWM"
        Me.txtMaxPWM.Size = New System.Drawing.Size(74, 20)
        Me.txtMaxPWM.TabIndex = 2
        Me.txtMaxPWM.Text = "98.5"
        Me.txtMaxPWM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCalibrate
        '
        Me.btnCalibrate.Location = New System.Drawing.Point(287, 2)
        Me.btnCalibrate.Name = "btnCalibrate"
        Me.btnCalibrate.Size = New System.Drawing.Size(75, 23)
        Me.btnCalibrate.TabIndex = 3
        Me.btnCalibrate.Text = "Calibrate"
        Me.btnCalibrate.UseVisualStyleBackColor = True
        '
        'AmpsCalibCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCalibrate)
        Me.Controls.Add(Me.txtMaxPWM)
        Me.Controls.Add(Me.txtLoad)
        Me.Controls.Add(Me.lblName)
        Me.Name = "AmpsCalibCtrl"
        Me.Size = New System.Drawing.Size(370, 29)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtLoad As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxPWM As System.Windows.Forms.TextBox
    Friend WithEvents btnCalibrate As System.Windows.Forms.Button

End Class
