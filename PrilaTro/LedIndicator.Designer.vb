<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedIndicator
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedIndicator))
        Me.picIndicator = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        CType(Me.picIndicator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIndicator
        '
        Me.picIndicator.ErrorImage = Nothing
        Me.picIndicator.Image = CType(resources.GetObject("picIndicator.Image"), System.Drawing.Image)
        Me.picIndicator.Location = New System.Drawing.Point(0, 0)
        Me.picIndicator.Name = "picIndicator"
        Me.picIndicator.Size = New System.Drawing.Size(15, 15)
        Me.picIndicator.TabIndex = 0
        Me.picIndicator.TabStop = False
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(14, 1)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(24, 13)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Led"
        '
        'LedIndicator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.picIndicator)
        Me.Controls.Add(Me.lblText)
        Me.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Name = "LedIndicator"
        Me.Size = New System.Drawing.Size(70, 18)
        CType(Me.picIndicator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIndicator As System.Windows.Forms.PictureBox
    Friend WithEvents lblText As System.Windows.Forms.Label

End Class
